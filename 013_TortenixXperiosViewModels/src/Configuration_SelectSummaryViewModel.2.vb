' Exposes fields of the configuration item model as bindable view-model properties, each paired
' with label, visibility and tooltip properties that a form can bind alongside it. Getters read
' straight from ItemModel, return placeholder values in design mode, and return the type's default
' when no model is attached. Setters write into ItemModel through ChangePropertyValue and raise
' PropertyChanged only when that call reports a change. They then flag the model, this item and,
' when attached, the parent collection as modified, and pass the old value to PropertyModified.
' Label and tooltip text prefer user-supplied overrides and fall back to XperiosLanguage lookups
' keyed by the property name, while visibility defers first to user code and otherwise hides some
' empty values in VIEW mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class Configuration_SelectSummaryViewModel
    Inherits ListItemBaseViewModel

#Region "CalculationOrder"
    ''' <summary>
    ''' Tooltip lookup shared by every field in this class: a user-defined tooltip wins. Only when
    ''' it comes back empty is the language string fetched under the key "CalculationOrder_ToolTip",
    ''' with the English text passed as the second argument.
    ''' </summary>
    Public ReadOnly Property CalculationOrder_ToolTip() As String
        Get
            Dim _value As String = UserDefinedToolTip(NameOf(CalculationOrder))
            ' VB's = on strings treats Nothing as equal to "", so a Nothing result from
            ' UserDefinedToolTip also falls through to the language lookup.
            If _value = "" Then
                _value = XperiosLanguage.GetLanguageString(NameOf(CalculationOrder) & "_ToolTip", "Enter Calculation Order")
            End If
            Return _value
        End Get
    End Property
#End Region
#Region "CountryCode"
    ''' <summary>
    ''' The attribute carries the table name, the field name and a MaxLength of 3; the setter below
    ''' does not check the length itself.
    ''' </summary>
    <VSEditor("tblConfiguration", "CountryCode", MaxLength:=3)>
    Public Property CountryCode As String
        Get
            ' In design mode there is no model to read, so the designer shows the literal text
            ' "(CountryCode Value)" instead.
            If (Bootstrapper.IsDesignMode) Then Return "(" & NameOf(CountryCode) & " Value)"
            ' With no ItemModel attached, the String getter yields Nothing rather than an empty
            ' string.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.CountryCode)
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped silently, so a control pushing null leaves the
            ' stored code as it was; an empty string still passes and is written.
            If (value Is Nothing OrElse ItemModel Is Nothing) Then Return
            ' The old value is captured before ChangePropertyValue touches the model, so
            ' PropertyModified can receive the value as it was before this assignment.
            Dim currentValue As String = ItemModel.CountryCode
            ' PropertyChanged for this name is raised only when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(ItemModel.CountryCode, value, NameOf(CountryCode)) Then
                Me.RaisePropertyChanged(NameOf(CountryCode))
            End If
            ' Once past the guard, the modified bookkeeping below runs on every assignment,
            ' whether or not ChangePropertyValue reported a change.
            Me.ItemModel.MarkAsModified()
            ' ParentCollection is only touched while this item is Attached; a detached item flags
            ' only itself and its model.
            If (Me.Attached) Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Passes the property name, the value captured before the change, and True.
            Me.PropertyModified(NameOf(CountryCode), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property CountryCode_Label() As String
        Get
            Dim _value As String = ""
            ' UserGetLabelDsc gets the first say over the label; when it returns False, the text
            ' comes from XperiosLanguage under the bare property name "CountryCode", with "Country
            ' Code" supplied as the English text.
            If (Not UserGetLabelDsc(NameOf(CountryCode), _value)) Then _value = XperiosLanguage.GetLanguageString(NameOf(CountryCode), "Country Code")
            Return _value
        End Get
    End Property
    Public ReadOnly Property CountryCode_Visible() As Boolean
        Get
            ' A user-code decision of Hide or Show overrides everything else; only Notspecified
            ' falls through to the default rules below.
            Select Case UserCodeCheckVisibility(NameOf(CountryCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VIEW mode an empty country code is hidden rather than shown as a blank
                    ' field; in any other mode the field stays visible so it can be filled in.
                    If (Me.ViewMode = TORTENIX_VIEW_MODE.VIEW) Then
                        ' Example: with ItemModel.CountryCode = Nothing, the getter returns
                        ' Nothing, Nothing = "" is True in VB, and the field is hidden; with "GB"
                        ' it is shown.
                        If CountryCode = "" Then Return False
                        Return True
                    End If
                    Return True
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CountryCode_ToolTip() As String
        Get
            Dim _value As String = UserDefinedToolTip(NameOf(CountryCode))
            If _value = "" Then
                _value = XperiosLanguage.GetLanguageString(NameOf(CountryCode) & "_ToolTip", "Enter Country Code")
            End If
            Return _value
        End Get
    End Property
#End Region
#Region "CreditsRequireAuthorisation"
    ''' <summary>
    ''' Boolean field without a MaxLength argument in its attribute.
    ''' </summary>
    <VSEditor("tblConfiguration", "CreditsRequireAuthorisation")>
    Public Property CreditsRequireAuthorisation As Boolean
        Get
            ' Design mode shows the flag as False.
            If (Bootstrapper.IsDesignMode) Then Return False
            ' For a Boolean result the Nothing branch converts to False, so "no model" and "stored
            ' False" read the same to a binding.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.CreditsRequireAuthorisation)
        End Get
        Set(value As Boolean)
            ' A Boolean can never be Nothing, so only the missing-model guard is needed here,
            ' unlike the String setters.
            If (ItemModel Is Nothing) Then Return
            ' Captured before the write so PropertyModified receives the pre-assignment flag.
            Dim currentValue As Boolean = ItemModel.CreditsRequireAuthorisation
            If Me.ChangePropertyValue(ItemModel.CreditsRequireAuthorisation, value, NameOf(CreditsRequireAuthorisation)) Then
                Me.RaisePropertyChanged(NameOf(CreditsRequireAuthorisation))
            End If
            ' Marks the model modified even when the new flag equals the old one.
            Me.ItemModel.MarkAsModified()
            If (Me.Attached) Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(NameOf(CreditsRequireAuthorisation), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property CreditsRequireAuthorisation_Label() As String
        Get
            Dim _value As String = ""
            ' Falls back to the language key "CreditsRequireAuthorisation" with "Credits Require
            ' Authorisation" as the English text when no user label is supplied.
            If (Not UserGetLabelDsc(NameOf(CreditsRequireAuthorisation), _value)) Then _value = XperiosLanguage.GetLanguageString(NameOf(CreditsRequireAuthorisation), "Credits Require Authorisation")
            Return _value
        End Get
    End Property
    Public ReadOnly Property CreditsRequireAuthorisation_Visible() As Boolean
        Get
            ' Hide and Show from user code decide outright; Notspecified leads to the default for
            ' this field.
            Select Case UserCodeCheckVisibility(NameOf(CreditsRequireAuthorisation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no user-code decision this flag stays visible in every view mode, unlike
                ' the text fields that hide when empty in VIEW mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TORTENIX_VIEW_MODE.VIEW) Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CreditsRequireAuthorisation_ToolTip() As String
        Get
            ' The key passed to the language lookup is the property name with "_ToolTip" appended.
            Dim _value As String = UserDefinedToolTip(NameOf(CreditsRequireAuthorisation))
            If _value = "" Then
                _value = XperiosLanguage.GetLanguageString(NameOf(CreditsRequireAuthorisation) & "_ToolTip", "Enter Credits Require Authorisation")
            End If
            Return _value
        End Get
    End Property
#End Region
#Region "CultureCode"
    ''' <summary>
    ''' MaxLength 20 applies to this field, against 3 for CountryCode.
    ''' </summary>
    <VSEditor("tblConfiguration", "CultureCode", MaxLength:=20)>
    Public Property CultureCode As String
        Get
            ' Design-time placeholder text is built from the property name, giving "(CultureCode
            ' Value)".
            If (Bootstrapper.IsDesignMode) Then Return "(" & NameOf(CultureCode) & " Value)"
            ' Returns Nothing when no model is attached.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.CultureCode)
        End Get
        Set(value As String)
            ' Ignores Nothing and ignores any assignment made before a model is attached.
            If (value Is Nothing OrElse ItemModel Is Nothing) Then Return
            ' Kept so PropertyModified receives the culture code as it was before this assignment.
            Dim currentValue As String = ItemModel.CultureCode
            ' PropertyChanged is raised for "CultureCode" only when ChangePropertyValue returns
            ' True.
            If Me.ChangePropertyValue(ItemModel.CultureCode, value, NameOf(CultureCode)) Then
                Me.RaisePropertyChanged(NameOf(CultureCode))
            End If
            Me.ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is Attached.
            If (Me.Attached) Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(NameOf(CultureCode), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property CultureCode_Label() As String
        Get
            Dim _value As String = ""
            ' The user label, when present, replaces the language text "Culture Code".
            If (Not UserGetLabelDsc(NameOf(CultureCode), _value)) Then _value = XperiosLanguage.GetLanguageString(NameOf(CultureCode), "Culture Code")
            Return _value
        End Get
    End Property
    Public ReadOnly Property CultureCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CultureCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VIEW mode hides a blank culture code; other modes keep it visible for
                    ' editing.
                    If (Me.ViewMode = TORTENIX_VIEW_MODE.VIEW) Then
                        ' Example: "" or Nothing gives False; "en-GB" gives True.
                        If CultureCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CultureCode_ToolTip() As String
        Get
            Dim _value As String = UserDefinedToolTip(NameOf(CultureCode))
            If _value = "" Then
                _value = XperiosLanguage.GetLanguageString(NameOf(CultureCode) & "_ToolTip", "Enter Culture Code")
            End If
            Return _value
        End Get
    End Property
#End Region
#Region "DDDayOfMonth"
    ''' <summary>
    ''' Byte-typed field, so values are limited to 0 through 255 by the type itself.
    ''' </summary>
    <VSEditor("tblConfiguration", "DDDayOfMonth")>
    Public Property DDDayOfMonth As Byte
        Get
            ' Design mode shows 1 rather than a text placeholder, since the property is numeric.
            If (Bootstrapper.IsDesignMode) Then Return 1
            ' With no model the Nothing branch becomes 0 for a Byte.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.DDDayOfMonth)
        End Get
        Set(value As Byte)
            ' No range check is made here; any Byte the binding supplies reaches
            ' ChangePropertyValue.
            If (ItemModel Is Nothing) Then Return
            ' Old value kept for the PropertyModified call at the end.
            Dim currentValue As Byte = ItemModel.DDDayOfMonth
            If Me.ChangePropertyValue(ItemModel.DDDayOfMonth, value, NameOf(DDDayOfMonth)) Then
                Me.RaisePropertyChanged(NameOf(DDDayOfMonth))
            End If
            ' From here the modified flags are set on every assignment, changed or not.
            Me.ItemModel.MarkAsModified()
            If (Me.Attached) Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(NameOf(DDDayOfMonth), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property DDDayOfMonth_Label() As String
        Get
            Dim _value As String = ""
            ' The language key is "DDDayOfMonth", with "DDDay Of Month" as the English text.
            If (Not UserGetLabelDsc(NameOf(DDDayOfMonth), _value)) Then _value = XperiosLanguage.GetLanguageString(NameOf(DDDayOfMonth), "DDDay Of Month")
            Return _value
        End Get
    End Property
    Public ReadOnly Property DDDayOfMonth_Visible() As Boolean
        Get
            ' Hide and Show from user code decide outright.
            Select Case UserCodeCheckVisibility(NameOf(DDDayOfMonth))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no user-code decision the field is shown in every mode, including VIEW with
                ' a value of 0, which numeric fields such as EducationSystem would hide.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TORTENIX_VIEW_MODE.VIEW) Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DDDayOfMonth_ToolTip() As String
        Get
            Dim _value As String = UserDefinedToolTip(NameOf(DDDayOfMonth))
            If _value = "" Then
                ' Tooltip key "DDDayOfMonth_ToolTip", used only when no user tooltip is defined.
                _value = XperiosLanguage.GetLanguageString(NameOf(DDDayOfMonth) & "_ToolTip", "Enter DDDay Of Month")
            End If
            Return _value
        End Get
    End Property
#End Region
#Region "DDFirstMonth"
    ''' <summary>
    ''' Byte-typed like DDDayOfMonth, so its range is 0 through 255.
    ''' </summary>
    <VSEditor("tblConfiguration", "DDFirstMonth")>
    Public Property DDFirstMonth As Byte
        Get
            ' Design mode shows 1.
            If (Bootstrapper.IsDesignMode) Then Return 1
            ' Reads as 0 when no model is attached.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.DDFirstMonth)
        End Get
        Set(value As Byte)
            ' Assignments before a model is attached are dropped, with no modified flags set.
            If (ItemModel Is Nothing) Then Return
            Dim currentValue As Byte = ItemModel.DDFirstMonth
            ' PropertyChanged for "DDFirstMonth" is raised only when ChangePropertyValue reports a
            ' change.
            If Me.ChangePropertyValue(ItemModel.DDFirstMonth, value, NameOf(DDFirstMonth)) Then
                Me.RaisePropertyChanged(NameOf(DDFirstMonth))
            End If
            Me.ItemModel.MarkAsModified()
            ' The parent collection is only flagged while this item is Attached.
            If (Me.Attached) Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(NameOf(DDFirstMonth), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property DDFirstMonth_Label() As String
        Get
            Dim _value As String = ""
            ' The language key "DDFirstMonth" is used only when UserGetLabelDsc returns False.
            If (Not UserGetLabelDsc(NameOf(DDFirstMonth), _value)) Then _value = XperiosLanguage.GetLanguageString(NameOf(DDFirstMonth), "DDFirst Month")
            Return _value
        End Get
    End Property
    Public ReadOnly Property DDFirstMonth_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDFirstMonth))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Without a user-code decision the field stays visible in all modes, whatever its
                ' value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TORTENIX_VIEW_MODE.VIEW) Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DDFirstMonth_ToolTip() As String
        Get
            Dim _value As String = UserDefinedToolTip(NameOf(DDFirstMonth))
            If _value = "" Then
                ' Fallback tooltip key "DDFirstMonth_ToolTip".
                _value = XperiosLanguage.GetLanguageString(NameOf(DDFirstMonth) & "_ToolTip", "Enter DDFirst Month")
            End If
            Return _value
        End Get
    End Property
#End Region
#Region "EducationSystem"
    ''' <summary>
    ''' Int32 field; no MaxLength argument applies.
    ''' </summary>
    <VSEditor("tblConfiguration", "EducationSystem")>
    Public Property EducationSystem As Int32
        Get
            ' Design mode shows 1.
            If (Bootstrapper.IsDesignMode) Then Return 1
            ' Reads as 0 when no model is attached, the same as a stored 0.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.EducationSystem)
        End Get
        Set(value As Int32)
            ' Only the missing-model guard applies, since an Int32 cannot be Nothing.
            If (ItemModel Is Nothing) Then Return
            ' Captured before the write so PropertyModified sees the pre-assignment number.
            Dim currentValue As Int32 = ItemModel.EducationSystem
            If Me.ChangePropertyValue(ItemModel.EducationSystem, value, NameOf(EducationSystem)) Then
                Me.RaisePropertyChanged(NameOf(EducationSystem))
            End If
            ' Set on every assignment past the guard, not only when the value differed.
            Me.ItemModel.MarkAsModified()
            If (Me.Attached) Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(NameOf(EducationSystem), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property EducationSystem_Label() As String
        Get
            Dim _value As String = ""
            ' The user label overrides the language text "Education System".
            If (Not UserGetLabelDsc(NameOf(EducationSystem), _value)) Then _value = XperiosLanguage.GetLanguageString(NameOf(EducationSystem), "Education System")
            Return _value
        End Get
    End Property
    Public ReadOnly Property EducationSystem_Visible() As Boolean
        Get
            ' User-code Hide or Show wins; otherwise the zero check below applies.
            Select Case UserCodeCheckVisibility(NameOf(EducationSystem))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For numeric fields, 0 plays the part that "" plays for text fields: hidden
                    ' in VIEW mode, shown in other modes.
                    If (Me.ViewMode = TORTENIX_VIEW_MODE.VIEW) Then
                        ' Example: EducationSystem = 0 in VIEW mode gives False; 2 gives True; 0
                        ' in a non-VIEW mode gives True at the line after the If block.
                        If EducationSystem = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    ' Any enum value other than Hide, Show or Notspecified hides the field.
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EducationSystem_ToolTip() As String
        Get
            Dim _value As String = UserDefinedToolTip(NameOf(EducationSystem))
            If _value = "" Then
                _value = XperiosLanguage.GetLanguageString(NameOf(EducationSystem) & "_ToolTip", "Enter Education System")
            End If
            Return _value
        End Get
    End Property
#End Region
#Region "EmailAddress"
    ''' <summary>
    ''' MaxLength 128, shared with both finance reply email fields below.
    ''' </summary>
    <VSEditor("tblConfiguration", "EmailAddress", MaxLength:=128)>
    Public Property EmailAddress As String
        Get
            ' Design-time placeholder "(EmailAddress Value)".
            If (Bootstrapper.IsDesignMode) Then Return "(" & NameOf(EmailAddress) & " Value)"
            ' Nothing when no model is attached.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.EmailAddress)
        End Get
        Set(value As String)
            ' Nothing is ignored, so clearing the address means assigning "" rather than Nothing.
            If (value Is Nothing OrElse ItemModel Is Nothing) Then Return
            ' Old address captured for PropertyModified before the model is written.
            Dim currentValue As String = ItemModel.EmailAddress
            ' PropertyChanged is raised only when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(ItemModel.EmailAddress, value, NameOf(EmailAddress)) Then
                Me.RaisePropertyChanged(NameOf(EmailAddress))
            End If
            Me.ItemModel.MarkAsModified()
            ' The parent collection is flagged only when Attached.
            If (Me.Attached) Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(NameOf(EmailAddress), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property EmailAddress_Label() As String
        Get
            Dim _value As String = ""
            ' The language fallback key is "EmailAddress", with "Email Address" as the English
            ' text.
            If (Not UserGetLabelDsc(NameOf(EmailAddress), _value)) Then _value = XperiosLanguage.GetLanguageString(NameOf(EmailAddress), "Email Address")
            Return _value
        End Get
    End Property
    Public ReadOnly Property EmailAddress_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EmailAddress))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VIEW mode a blank address is hidden rather than shown empty.
                    If (Me.ViewMode = TORTENIX_VIEW_MODE.VIEW) Then
                        ' Example: "" or Nothing gives False; any non-empty address gives True.
                        If EmailAddress = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EmailAddress_ToolTip() As String
        Get
            Dim _value As String = UserDefinedToolTip(NameOf(EmailAddress))
            If _value = "" Then
                ' Fallback tooltip key "EmailAddress_ToolTip".
                _value = XperiosLanguage.GetLanguageString(NameOf(EmailAddress) & "_ToolTip", "Enter Email Address")
            End If
            Return _value
        End Get
    End Property
#End Region
#Region "EnquiryTelNo"
    ''' <summary>
    ''' MaxLength 30 for this text field.
    ''' </summary>
    <VSEditor("tblConfiguration", "EnquiryTelNo", MaxLength:=30)>
    Public Property EnquiryTelNo As String
        Get
            ' Design-time placeholder "(EnquiryTelNo Value)".
            If (Bootstrapper.IsDesignMode) Then Return "(" & NameOf(EnquiryTelNo) & " Value)"
            ' Nothing when no model is attached.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.EnquiryTelNo)
        End Get
        Set(value As String)
            ' Nothing assignments and assignments with no model are both dropped before any flag
            ' is set.
            If (value Is Nothing OrElse ItemModel Is Nothing) Then Return
            ' Pre-change number kept for PropertyModified.
            Dim currentValue As String = ItemModel.EnquiryTelNo
            If Me.ChangePropertyValue(ItemModel.EnquiryTelNo, value, NameOf(EnquiryTelNo)) Then
                Me.RaisePropertyChanged(NameOf(EnquiryTelNo))
            End If
            ' Modified flags follow on every assignment that passes the guard.
            Me.ItemModel.MarkAsModified()
            ' Only an Attached item marks its parent collection.
            If (Me.Attached) Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(NameOf(EnquiryTelNo), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property EnquiryTelNo_Label() As String
        Get
            Dim _value As String = ""
            ' The English text "Enquiry Tel No" is used when no user label is supplied.
            If (Not UserGetLabelDsc(NameOf(EnquiryTelNo), _value)) Then _value = XperiosLanguage.GetLanguageString(NameOf(EnquiryTelNo), "Enquiry Tel No")
            Return _value
        End Get
    End Property
    Public ReadOnly Property EnquiryTelNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EnquiryTelNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A blank number is hidden in VIEW mode and visible otherwise.
                    If (Me.ViewMode = TORTENIX_VIEW_MODE.VIEW) Then
                        ' Example: Nothing compares equal to "" in VB, so a model with no number
                        ' stored also hides the field.
                        If EnquiryTelNo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EnquiryTelNo_ToolTip() As String
        Get
            Dim _value As String = UserDefinedToolTip(NameOf(EnquiryTelNo))
            If _value = "" Then
                ' Fallback tooltip key "EnquiryTelNo_ToolTip".
                _value = XperiosLanguage.GetLanguageString(NameOf(EnquiryTelNo) & "_ToolTip", "Enter Enquiry Tel No")
            End If
            Return _value
        End Get
    End Property
#End Region
#Region "ExemptVATCode"
    ''' <summary>
    ''' Guid-typed field; no MaxLength argument applies.
    ''' </summary>
    <VSEditor("tblConfiguration", "ExemptVATCode")>
    Public Property ExemptVATCode As Guid
        Get
            ' Design mode returns Nothing, which converts to Guid's default, because no text
            ' placeholder fits this type.
            If (Bootstrapper.IsDesignMode) Then Return Nothing
            ' With no model the Nothing branch also converts to Guid's default, so "no model" and
            ' a stored default read the same.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.ExemptVATCode)
        End Get
        Set(value As Guid)
            ' A Guid cannot be Nothing, so only the missing-model guard applies.
            If (ItemModel Is Nothing) Then Return
            ' Old Guid captured so PropertyModified receives the value held before the assignment.
            Dim currentValue As Guid = ItemModel.ExemptVATCode
            If Me.ChangePropertyValue(ItemModel.ExemptVATCode, value, NameOf(ExemptVATCode)) Then
                Me.RaisePropertyChanged(NameOf(ExemptVATCode))
            End If
            ' Flags are set even when the same Guid is assigned again.
            Me.ItemModel.MarkAsModified()
            If (Me.Attached) Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(NameOf(ExemptVATCode), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property ExemptVATCode_Label() As String
        Get
            Dim _value As String = ""
            ' The language key is "ExemptVATCode", with "Exempt VATCode" as the English text.
            If (Not UserGetLabelDsc(NameOf(ExemptVATCode), _value)) Then _value = XperiosLanguage.GetLanguageString(NameOf(ExemptVATCode), "Exempt VATCode")
            Return _value
        End Get
    End Property
    Public ReadOnly Property ExemptVATCode_Visible() As Boolean
        Get
            ' User-code Hide or Show decides outright.
            Select Case UserCodeCheckVisibility(NameOf(ExemptVATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Without a user-code decision this field is shown in every mode, whatever Guid it
                ' holds.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TORTENIX_VIEW_MODE.VIEW) Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExemptVATCode_ToolTip() As String
        Get
            Dim _value As String = UserDefinedToolTip(NameOf(ExemptVATCode))
            If _value = "" Then
                ' Fallback tooltip key "ExemptVATCode_ToolTip".
                _value = XperiosLanguage.GetLanguageString(NameOf(ExemptVATCode) & "_ToolTip", "Enter Exempt VATCode")
            End If
            Return _value
        End Get
    End Property
#End Region
#Region "FinalInstallmentDue"
    ''' <summary>
    ''' Int32 field; hidden in VIEW mode when 0, like EducationSystem.
    ''' </summary>
    <VSEditor("tblConfiguration", "FinalInstallmentDue")>
    Public Property FinalInstallmentDue As Int32
        Get
            ' Design mode shows 1.
            If (Bootstrapper.IsDesignMode) Then Return 1
            ' Reads as 0 when no model is attached.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.FinalInstallmentDue)
        End Get
        Set(value As Int32)
            ' Any Int32 reaches ChangePropertyValue; only a missing model stops the assignment.
            If (ItemModel Is Nothing) Then Return
            ' Old value captured before the write, for PropertyModified.
            Dim currentValue As Int32 = ItemModel.FinalInstallmentDue
            If Me.ChangePropertyValue(ItemModel.FinalInstallmentDue, value, NameOf(FinalInstallmentDue)) Then
                Me.RaisePropertyChanged(NameOf(FinalInstallmentDue))
            End If
            ' Set on every assignment that passes the guard.
            Me.ItemModel.MarkAsModified()
            If (Me.Attached) Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(NameOf(FinalInstallmentDue), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property FinalInstallmentDue_Label() As String
        Get
            Dim _value As String = ""
            ' The user label overrides the language text "Final Installment Due".
            If (Not UserGetLabelDsc(NameOf(FinalInstallmentDue), _value)) Then _value = XperiosLanguage.GetLanguageString(NameOf(FinalInstallmentDue), "Final Installment Due")
            Return _value
        End Get
    End Property
    Public ReadOnly Property FinalInstallmentDue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FinalInstallmentDue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VIEW mode hides a zero value; other modes show it so it can be edited.
                    If (Me.ViewMode = TORTENIX_VIEW_MODE.VIEW) Then
                        ' Example: 0 gives False in VIEW mode, while 30 or even -1 gives True,
                        ' since only exact zero is tested.
                        If FinalInstallmentDue = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FinalInstallmentDue_ToolTip() As String
        Get
            Dim _value As String = UserDefinedToolTip(NameOf(FinalInstallmentDue))
            If _value = "" Then
                ' Fallback tooltip key "FinalInstallmentDue_ToolTip".
                _value = XperiosLanguage.GetLanguageString(NameOf(FinalInstallmentDue) & "_ToolTip", "Enter Final Installment Due")
            End If
            Return _value
        End Get
    End Property
#End Region
#Region "FinanceReplyEmailIndividual"
    ''' <summary>
    ''' MaxLength 128, the same as EmailAddress.
    ''' </summary>
    <VSEditor("tblConfiguration", "FinanceReplyEmailIndividual", MaxLength:=128)>
    Public Property FinanceReplyEmailIndividual As String
        Get
            ' Design-time placeholder "(FinanceReplyEmailIndividual Value)".
            If (Bootstrapper.IsDesignMode) Then Return "(" & NameOf(FinanceReplyEmailIndividual) & " Value)"
            ' Nothing when no model is attached.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.FinanceReplyEmailIndividual)
        End Get
        Set(value As String)
            ' Nothing is ignored; "" is accepted and written.
            If (value Is Nothing OrElse ItemModel Is Nothing) Then Return
            ' Pre-change value kept for PropertyModified.
            Dim currentValue As String = ItemModel.FinanceReplyEmailIndividual
            ' PropertyChanged is raised only when a change is reported.
            If Me.ChangePropertyValue(ItemModel.FinanceReplyEmailIndividual, value, NameOf(FinanceReplyEmailIndividual)) Then
                Me.RaisePropertyChanged(NameOf(FinanceReplyEmailIndividual))
            End If
            Me.ItemModel.MarkAsModified()
            ' Parent collection flagged only when Attached.
            If (Me.Attached) Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(NameOf(FinanceReplyEmailIndividual), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property FinanceReplyEmailIndividual_Label() As String
        Get
            Dim _value As String = ""
            ' The language key is the full property name "FinanceReplyEmailIndividual".
            If (Not UserGetLabelDsc(NameOf(FinanceReplyEmailIndividual), _value)) Then _value = XperiosLanguage.GetLanguageString(NameOf(FinanceReplyEmailIndividual), "Finance Reply Email Individual")
            Return _value
        End Get
    End Property
    Public ReadOnly Property FinanceReplyEmailIndividual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FinanceReplyEmailIndividual))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Blank values are hidden in VIEW mode and shown otherwise.
                    If (Me.ViewMode = TORTENIX_VIEW_MODE.VIEW) Then
                        ' Example: "" hides the field even if the organisation address below is
                        ' filled in; each field is checked on its own value.
                        If FinanceReplyEmailIndividual = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FinanceReplyEmailIndividual_ToolTip() As String
        Get
            Dim _value As String = UserDefinedToolTip(NameOf(FinanceReplyEmailIndividual))
            If _value = "" Then
                ' Fallback tooltip key "FinanceReplyEmailIndividual_ToolTip".
                _value = XperiosLanguage.GetLanguageString(NameOf(FinanceReplyEmailIndividual) & "_ToolTip", "Enter Finance Reply Email Individual")
            End If
            Return _value
        End Get
    End Property
#End Region
#Region "FinanceReplyEmailOrganisation"
    ''' <summary>
    ''' MaxLength 128, matching the individual reply address.
    ''' </summary>
    <VSEditor("tblConfiguration", "FinanceReplyEmailOrganisation", MaxLength:=128)>
    Public Property FinanceReplyEmailOrganisation As String
        Get
            ' Design-time placeholder "(FinanceReplyEmailOrganisation Value)".
            If (Bootstrapper.IsDesignMode) Then Return "(" & NameOf(FinanceReplyEmailOrganisation) & " Value)"
            ' Nothing when no model is attached.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.FinanceReplyEmailOrganisation)
        End Get
        Set(value As String)
            ' Nothing assignments are dropped without touching any modified flag.
            If (value Is Nothing OrElse ItemModel Is Nothing) Then Return
            ' Old value captured before ChangePropertyValue writes the model.
            Dim currentValue As String = ItemModel.FinanceReplyEmailOrganisation
            If Me.ChangePropertyValue(ItemModel.FinanceReplyEmailOrganisation, value, NameOf(FinanceReplyEmailOrganisation)) Then
                Me.RaisePropertyChanged(NameOf(FinanceReplyEmailOrganisation))
            End If
            ' From here the model, this item and, if Attached, its parent collection are flagged.
            Me.ItemModel.MarkAsModified()
            If (Me.Attached) Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' PropertyModified is the last step, after all flags are set.
            Me.PropertyModified(NameOf(FinanceReplyEmailOrganisation), currentValue, True)
        End Set
    End Property
    Public ReadOnly Property FinanceReplyEmailOrganisation_Label() As String
        Get
            Dim _value As String = ""
            ' The English text "Finance Reply Email Organisation" is used when no user label is
            ' supplied.
            If (Not UserGetLabelDsc(NameOf(FinanceReplyEmailOrganisation), _value)) Then _value = XperiosLanguage.GetLanguageString(NameOf(FinanceReplyEmailOrganisation), "Finance Reply Email Organisation")
            Return _value
        End Get
    End Property
    Public ReadOnly Property FinanceReplyEmailOrganisation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FinanceReplyEmailOrganisation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VIEW mode a blank organisation address is hidden.
                    If (Me.ViewMode = TORTENIX_VIEW_MODE.VIEW) Then
                        ' Example: Nothing or "" gives False; any non-empty text gives True.
                        If FinanceReplyEmailOrganisation = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FinanceReplyEmailOrganisation_ToolTip() As String
        Get
            Dim _value As String = UserDefinedToolTip(NameOf(FinanceReplyEmailOrganisation))
            If _value = "" Then
                ' Fallback tooltip key "FinanceReplyEmailOrganisation_ToolTip".
                _value = XperiosLanguage.GetLanguageString(NameOf(FinanceReplyEmailOrganisation) & "_ToolTip", "Enter Finance Reply Email Organisation")
            End If
            Return _value
        End Get
    End Property
#End Region

End Class
