' Exposes, as read-only bindable properties, fields of the two lookup objects
' ProspectusItem_ProspectusItemLK and ResourceID_ResourceLK, each as a value plus companion Label
' and Visible properties, and Formatted ones for the date and money fields. Value getters return
' fixed sample values when Bootstrapper.IsDesignMode is set; otherwise they read through the
' lookup and fall back to Nothing or the type's default when it is absent. Label, Visible and
' Formatted getters first ask user-code hooks (UserGetLabelDsc, UserCodeCheckVisibility,
' UserGetFormattedValue), keyed by the value property's name, and only then apply built-in
' captions, ViewMode rules or format strings. Nothing is cached, so every read recomputes from the
' current lookup and ViewMode.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestViewModel

#Region " Properties "

#Region " Properties for ProspectusItemLK "

    ''' <summary>
    ''' Three-way decision: a user-code Hide or Show answer wins outright; Notspecified defers to
    ''' ViewMode, where Read mode hides the field when ProspectusItem_MoreInfoURL is empty and every
    ''' other mode shows it.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_MoreInfoURL_Visible As Boolean
        Get
            ' NameOf produces the property name as the hook key, so renaming the property keeps
            ' the key in step with it.
            Select Case UserCodeCheckVisibility(NameOf(ProspectusItem_MoreInfoURL))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' In Visual Basic, comparing a String to "" with = is also True for
                            ' Nothing, so both a missing and an empty URL hide the field in Read
                            ' mode.
                            If ProspectusItem_MoreInfoURL = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Any ViewMode other than Read shows the field whether or not it holds
                        ' text.
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value beyond the three handled above falls here and
                ' hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' The user-code key here is the literal "ProspectusItem_Archive" rather than a NameOf result,
    ''' and ProspectusItem_Archive_Visible uses the same literal, so both must be changed together
    ''' if the key changes.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Archive_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc("ProspectusItem_Archive", strReturn) Then
                Return strReturn
            Else
                ' Passes a language key together with a readable default caption to
                ' XperiosLanguage.GetLanguageString.
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches of the inner ViewMode Select are empty, so ViewMode has no effect and the
    ''' Notspecified case always ends in Return True.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read, ViewModeEnum.Modify
                        Case Else
                    End Select
                    ' Reached for every ViewMode, Read and Modify included, once user code leaves
                    ' visibility unspecified.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ProspectusItemLK
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ProspectusItem_ServiceTypeDsc As String
        Get
            ' When the design-mode flag is set a recognisable placeholder string is returned and
            ' the lookup object is never read.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                ' A missing lookup yields Nothing instead of an exception, and
                ' ProspectusItem_ServiceTypeDsc_Visible then treats that Nothing as empty in Read
                ' mode.
                Return If(ProspectusItem_ProspectusItemLK Is Nothing, Nothing, ProspectusItem_ProspectusItemLK.ServiceTypeDsc)
            End If
        End Get
    End Property

    ''' <summary>
    ''' strReturn starts as "" and is returned only when UserGetLabelDsc reports True; otherwise the
    ''' localized default is used and strReturn is ignored.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ServiceTypeDsc_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ProspectusItem_ServiceTypeDsc), strReturn) Then
                Return strReturn
            Else
                ' The default caption "Service Type" differs from the key "ServiceTypeDsc", so the
                ' key is what the language lookup matches on, not the displayed text.
                Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility reads the value property itself, so in design mode the non-empty placeholder
    ''' keeps the field visible even in Read mode.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ServiceTypeDsc_Visible As Boolean
        Get
            ' Square brackets only escape the identifier, so NameOf still yields
            ' "ProspectusItem_ServiceTypeDsc", the same key the label getter uses.
            Select Case UserCodeCheckVisibility(NameOf([ProspectusItem_ServiceTypeDsc]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ProspectusItem_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ProspectusItemLK
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ProspectusItem_ServiceTypeCategory As Byte
        Get
            ' Design mode returns the sample category 1 so a numeric value is shown.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The property type is Byte, so Nothing converts to 0; a missing lookup and a
                ' stored category of 0 therefore look the same to callers.
                Return If(ProspectusItem_ProspectusItemLK Is Nothing, Nothing, ProspectusItem_ProspectusItemLK.ServiceTypeCategory)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ServiceTypeCategory_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ProspectusItem_ServiceTypeCategory), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text fields, no emptiness test applies here: with visibility unspecified the
    ''' category is shown in every ViewMode, including when it is 0.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ProspectusItem_ServiceTypeCategory]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read, ViewModeEnum.Modify
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ProspectusItemLK
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "ProspectusItemLanguage")>
    Public ReadOnly Property ProspectusItem_ProspectusItemLanguage As Guid
        Get
            ' Design mode returns a constant Guid parsed from a literal instead of reading the
            ' lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Guid is a value type, so when the lookup is absent Nothing converts to the Guid
                ' default rather than a null reference.
                Return If(ProspectusItem_ProspectusItemLK Is Nothing, Nothing, ProspectusItem_ProspectusItemLK.ProspectusItemLanguage)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ProspectusItemLanguage_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ProspectusItem_ProspectusItemLanguage), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("ProspectusItemLanguage", "Prospectus Item Language")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The same pattern as the category field: the inner ViewMode Select is empty, so an
    ''' unspecified answer shows the Guid regardless of its value.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ProspectusItemLanguage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ProspectusItem_ProspectusItemLanguage]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read, ViewModeEnum.Modify
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ProspectusItemLK
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "Language")>
    Public ReadOnly Property ProspectusItem_Language As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Read from the same lookup object as ProspectusItemLanguage, guarded by the same
                ' null check.
                Return If(ProspectusItem_ProspectusItemLK Is Nothing, Nothing, ProspectusItem_ProspectusItemLK.Language)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Language_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ProspectusItem_Language), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("Language", "Language")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shown in every ViewMode when user code does not decide, since the Guid value is never
    ''' inspected here.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Language_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ProspectusItem_Language]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read, ViewModeEnum.Modify
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ProspectusItemLK
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=200)>
    Public ReadOnly Property ProspectusItem_Title As String
        Get
            ' The placeholder keeps a design surface populated and makes
            ' ProspectusItem_Title_Visible report True in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                ' The attribute names tblProspectusItemLanguage with MaxLength 200, while the
                ' value still comes from ProspectusItem_ProspectusItemLK.
                Return If(ProspectusItem_ProspectusItemLK Is Nothing, Nothing, ProspectusItem_ProspectusItemLK.Title)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Title_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ProspectusItem_Title), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            End If
        End Get
    End Property

    ''' <summary>
    ''' A title that is Nothing or "" is hidden only in Read mode; every other mode shows the field
    ''' so it remains on screen.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ProspectusItem_Title]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ProspectusItem_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ProspectusItemLK
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=10000)>
    Public ReadOnly Property ProspectusItem_DescriptionDetail As String
        Get
            ' The attribute carries MaxLength 10000, the largest limit among the text fields here;
            ' the getter itself neither checks nor trims length.
            If Bootstrapper.IsDesignMode Then
                Return "(DescriptionDetail Value)"
            Else
                Return If(ProspectusItem_ProspectusItemLK Is Nothing, Nothing, ProspectusItem_ProspectusItemLK.DescriptionDetail)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_DescriptionDetail_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ProspectusItem_DescriptionDetail), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_DescriptionDetail_Visible As Boolean
        Get
            ' In Read mode an empty or Nothing description hides the field, using the same string
            ' comparison as the other text fields.
            Select Case UserCodeCheckVisibility(NameOf([ProspectusItem_DescriptionDetail]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ProspectusItem_DescriptionDetail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ProspectusItemLK
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ProspectusItem_FirstName As String
        Get
            ' The attribute names tblContact, yet the value is still read from
            ' ProspectusItem_ProspectusItemLK, so this one lookup object exposes columns that the
            ' attributes assign to several tables.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return If(ProspectusItem_ProspectusItemLK Is Nothing, Nothing, ProspectusItem_ProspectusItemLK.FirstName)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the label pattern: a user-code override first, then the "FirstName" language key
    ''' with "First Name" as the default.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_FirstName_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ProspectusItem_FirstName), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hidden only when the mode is Read and the first name is Nothing or empty, unless user code
    ''' answers Hide or Show first.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ProspectusItem_FirstName]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ProspectusItem_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ProspectusItemLK
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ProspectusItem_LastName As String
        Get
            ' Placeholder "(LastName Value)" is returned under the design-mode flag.
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return If(ProspectusItem_ProspectusItemLK Is Nothing, Nothing, ProspectusItem_ProspectusItemLK.LastName)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_LastName_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ProspectusItem_LastName), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
        End Get
    End Property

    ''' <summary>
    ''' LastName visibility is independent of FirstName: each field is hidden in Read mode on its
    ''' own emptiness.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ProspectusItem_LastName]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ProspectusItem_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ProspectusItemLK
    ''' </summary>
    <VSEditor("tblTortenixForm", "AdditionalInfoFormDsc", MaxLength:=100)>
    Public ReadOnly Property ProspectusItem_AdditionalInfoFormDsc As String
        Get
            ' The placeholder text names TortenixFormDsc rather than AdditionalInfoFormDsc, and
            ' ProspectusItem_HireInfoFormDsc uses the same text, so the two fields look identical
            ' in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                ' Reads AdditionalInfoFormDsc from the lookup; a missing lookup returns Nothing.
                Return If(ProspectusItem_ProspectusItemLK Is Nothing, Nothing, ProspectusItem_ProspectusItemLK.AdditionalInfoFormDsc)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AdditionalInfoFormDsc_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ProspectusItem_AdditionalInfoFormDsc), strReturn) Then
                Return strReturn
            Else
                ' The "AdditionalInfoFormDsc" key falls back to "Additional Info Form" when no
                ' language entry overrides it.
                Return XperiosLanguage.GetLanguageString("AdditionalInfoFormDsc", "Additional Info Form")
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AdditionalInfoFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ProspectusItem_AdditionalInfoFormDsc]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ProspectusItem_AdditionalInfoFormDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ProspectusItemLK
    ''' </summary>
    <VSEditor("tblTortenixForm", "HireInfoFormDsc", MaxLength:=100)>
    Public ReadOnly Property ProspectusItem_HireInfoFormDsc As String
        Get
            ' Same placeholder as the additional-info form field, so design-mode text cannot tell
            ' the two apart.
            If Bootstrapper.IsDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                ' Reads HireInfoFormDsc through the same null-guarded lookup.
                Return If(ProspectusItem_ProspectusItemLK Is Nothing, Nothing, ProspectusItem_ProspectusItemLK.HireInfoFormDsc)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_HireInfoFormDsc_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ProspectusItem_HireInfoFormDsc), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("HireInfoFormDsc", "Hire Info Form")
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_HireInfoFormDsc_Visible As Boolean
        Get
            ' The user-code key is "ProspectusItem_HireInfoFormDsc", so overrides written for the
            ' additional-info form field do not affect this one.
            Select Case UserCodeCheckVisibility(NameOf([ProspectusItem_HireInfoFormDsc]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ProspectusItem_HireInfoFormDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ProspectusItemLK
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property ProspectusItem_ActivityPlanDsc As String
        Get
            ' Design mode returns "(ActivityPlanDsc Value)" without reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            Else
                ' The attribute names tblActivityPlan; the value is again taken from
                ' ProspectusItem_ProspectusItemLK.
                Return If(ProspectusItem_ProspectusItemLK Is Nothing, Nothing, ProspectusItem_ProspectusItemLK.ActivityPlanDsc)
            End If
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ActivityPlanDsc_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ProspectusItem_ActivityPlanDsc), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides an empty activity plan, and all other modes show it when user code leaves
    ''' visibility unspecified.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ProspectusItem_ActivityPlanDsc]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ProspectusItem_ActivityPlanDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
#End Region

#Region " Properties for ResourceLK "

    ''' <summary>
    ''' ResourceLK
    ''' </summary>
    <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceDsc As String
        Get
            ' The ResourceLK group reads from ResourceID_ResourceLK, which is null-checked
            ' separately from the prospectus lookup, so either one can be absent while the other
            ' still supplies values.
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceDsc Value)"
            Else
                ' A missing resource lookup returns Nothing, which the Visible getter treats as
                ' empty in Read mode.
                Return If(ResourceID_ResourceLK Is Nothing, Nothing, ResourceID_ResourceLK.ResourceDsc)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label keys in this group are prefixed with ResourceID_, so they stay separate from the
    ''' ProspectusItem_ keys above.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceDsc_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ResourceID_ResourceDsc), strReturn) Then
                Return strReturn
            Else
                ' Default caption "Resource" for the "ResourceDsc" language key.
                Return XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
        End Get
    End Property

    ''' <summary>
    ''' In Read mode the description field is hidden when it is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ResourceID_ResourceDsc]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ResourceID_ResourceDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ResourceLK
    ''' </summary>
    <VSEditor("tblResource", "RefID", MaxLength:=20)>
    Public ReadOnly Property ResourceID_RefID As String
        Get
            ' Design mode returns "(RefID Value)"; the attribute gives this column a MaxLength of
            ' 20.
            If Bootstrapper.IsDesignMode Then
                Return "(RefID Value)"
            Else
                ' Reads RefID through the null-guarded resource lookup.
                Return If(ResourceID_ResourceLK Is Nothing, Nothing, ResourceID_ResourceLK.RefID)
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_RefID_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ResourceID_RefID), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides an empty RefID; other modes always show it unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property ResourceID_RefID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ResourceID_RefID]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ResourceID_RefID = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ResourceLK
    ''' </summary>
    <VSEditor("tblResource", "Barcode", MaxLength:=20)>
    Public ReadOnly Property ResourceID_Barcode As String
        Get
            ' Design mode returns "(Barcode Value)" instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(Barcode Value)"
            Else
                Return If(ResourceID_ResourceLK Is Nothing, Nothing, ResourceID_ResourceLK.Barcode)
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Barcode_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ResourceID_Barcode), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("Barcode", "Barcode")
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Barcode_Visible As Boolean
        Get
            ' The same Read-mode emptiness rule applies to Barcode, keyed by "ResourceID_Barcode".
            Select Case UserCodeCheckVisibility(NameOf([ResourceID_Barcode]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ResourceID_Barcode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ResourceLK
    ''' </summary>
    <VSEditor("tblResource", "PurchaseDate")>
    Public ReadOnly Property ResourceID_PurchaseDate As Date?
        Get
            ' Design mode builds the sample date by converting the literal "01-Jan-2000" with
            ' CDate.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nullable Date is the return type, so the Formatted and Visible getters test
                ' HasValue rather than comparing with "".
                Return If(ResourceID_ResourceLK Is Nothing, Nothing, ResourceID_ResourceLK.PurchaseDate)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Lets user code supply the display text first; only when UserGetFormattedValue reports False
    ''' is the built-in date format applied.
    ''' </summary>
    Public ReadOnly Property ResourceID_PurchaseDate_Formatted As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If Not UserGetFormattedValue(NameOf(ResourceID_PurchaseDate), strReturn) Then
                ' Formats with the current thread's UI culture as provider and the pattern
                ' dd-MMM-yy; under an English UI culture, 5 March 2021 becomes "05-Mar-21". When
                ' the date has no value strReturn stays "".
                If ResourceID_PurchaseDate.HasValue Then strReturn = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResourceID_PurchaseDate)
            End If

            ' Returns the override text, the formatted date, or "" when neither applies.
            Return strReturn
        End Get
    End Property

    ''' <summary>
    ''' Label keyed by NameOf(ResourceID_PurchaseDate), falling back to "Purchase Date".
    ''' </summary>
    Public ReadOnly Property ResourceID_PurchaseDate_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ResourceID_PurchaseDate), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("PurchaseDate", "Purchase Date")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility checks HasValue, because a missing date has no empty-string form to compare
    ''' against.
    ''' </summary>
    Public ReadOnly Property ResourceID_PurchaseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ResourceID_PurchaseDate]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' In Read mode a date without a value hides the field; a date with a
                            ' value is shown.
                            If ResourceID_PurchaseDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ResourceLK
    ''' </summary>
    <VSEditor("tblResource", "Model", MaxLength:=50)>
    Public ReadOnly Property ResourceID_Model As String
        Get
            ' Design mode returns "(Model Value)"; the attribute gives Model a MaxLength of 50.
            If Bootstrapper.IsDesignMode Then
                Return "(Model Value)"
            Else
                Return If(ResourceID_ResourceLK Is Nothing, Nothing, ResourceID_ResourceLK.Model)
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Model_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ResourceID_Model), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("Model", "Model")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides an empty Model, keyed by "ResourceID_Model".
    ''' </summary>
    Public ReadOnly Property ResourceID_Model_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ResourceID_Model]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ResourceID_Model = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ResourceLK
    ''' </summary>
    <VSEditor("tblResource", "Make", MaxLength:=50)>
    Public ReadOnly Property ResourceID_Make As String
        Get
            ' Design mode returns "(Make Value)" instead of reading the resource lookup.
            If Bootstrapper.IsDesignMode Then
                Return "(Make Value)"
            Else
                Return If(ResourceID_ResourceLK Is Nothing, Nothing, ResourceID_ResourceLK.Make)
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_Make_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ResourceID_Make), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("Make", "Make")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Make and Model are hidden independently; each is hidden in Read mode only on its own
    ''' emptiness.
    ''' </summary>
    Public ReadOnly Property ResourceID_Make_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ResourceID_Make]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            If ResourceID_Make = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ResourceLK
    ''' </summary>
    <VSEditor("tblResource", "CurrentValue")>
    Public ReadOnly Property ResourceID_CurrentValue As Decimal
        Get
            ' Design mode returns the sample amount 1D so the currency format has something to
            ' show.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' The property type is Decimal, so when the lookup is absent Nothing converts to
                ' 0D; a missing resource then reads as a value of 0.
                Return If(ResourceID_ResourceLK Is Nothing, Nothing, ResourceID_ResourceLK.CurrentValue)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the user-code formatted text when UserGetFormattedValue reports True; otherwise it
    ''' formats the amount as currency.
    ''' </summary>
    Public ReadOnly Property ResourceID_CurrentValue_Formatted As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If Not UserGetFormattedValue(NameOf(ResourceID_CurrentValue), strReturn) Then
                ' The interpolated string formats with the thread's current culture (not the UI
                ' culture used for the purchase date); under en-US, 1234.5 becomes "$1,234.50" and
                ' a missing lookup shows as "$0.00".
                strReturn = $"{ResourceID_CurrentValue:c}"
            End If

            Return strReturn
        End Get
    End Property

    Public ReadOnly Property ResourceID_CurrentValue_Label As String
        Get
            Dim strReturn As String = ""

            'check to see if value is overriden in userCode
            If UserGetLabelDsc(NameOf(ResourceID_CurrentValue), strReturn) Then
                Return strReturn
            Else
                Return XperiosLanguage.GetLanguageString("CurrentValue", "Current Value")
            End If
        End Get
    End Property

    ''' <summary>
    ''' In Read mode a value of exactly 0 hides the field, so a genuine zero amount is hidden the
    ''' same way as an absent resource lookup.
    ''' </summary>
    Public ReadOnly Property ResourceID_CurrentValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf([ResourceID_CurrentValue]))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Read
                            ' The comparison is against numeric 0, since a Decimal has no empty
                            ' state to test.
                            If ResourceID_CurrentValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' ResourceLK
    ''' </summary>
    <VSEditor("tblResource", "DisposedOfReason", MaxLength:=1)>
    Public ReadOnly Property ResourceID_DisposedOfReason As String
        Get
            ' Design mode returns the single-character sample "E", which fits the attribute's
            ' MaxLength of 1.
            If Bootstrapper.IsDesignMode Then
                Return "E"
            Else
                ' Reads DisposedOfReason through the null-guarded resource lookup; a missing
                ' lookup yields Nothing.
                Return If(ResourceID_ResourceLK Is Nothing, Nothing, ResourceID_ResourceLK.DisposedOfReason)
            End If
        End Get
    End Property

#End Region

#End Region


End Class 'ServiceRequestViewModel
