' Exposes fields of two looked-up records to a bound view: a debtor contact reached through
' Debtor_DebtorLK, and a prospectus item reached through ProspectusItem_ProspectusItemLK. Most
' fields come as a set of up to three read-only properties: the value, a display label and a
' visibility flag. Each value getter returns a fixed placeholder in design mode and otherwise
' reads the lookup with the null-conditional operator. Each label asks a user hook first and then
' falls back on a language-string lookup. Each visibility flag lets a user hook decide first and
' only falls back on ViewMode when the hook gives no answer.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Utils
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ServiceRequestViewModel


#Region "Debtor_County"

    ''' <summary>
    ''' Decides whether the county field is shown. The user hook's answer always wins. Only when it
    ''' returns Notspecified does ViewMode matter, and then only Update_ReadOnly can hide the field.
    ''' </summary>
    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            ' The key passed to the hook is the property's own name without the suffix, so the
            ' hook can be set up per field by that name.
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no override, editable modes always show the field, so a user can still fill
                ' it in. In read-only mode there is nothing to edit, so an empty value is hidden.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            ' VB string comparison treats Nothing as equal to "". A missing debtor
                            ' lookup and an empty county both give False here; only a county with
                            ' at least one character makes the field visible.
                            Return (Debtor_County <> "")
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled above hides the field rather than
                ' showing it.
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The attribute pairs this property with the tblContact table, the PostCode column and a
    ''' maximum length of 10. The other string fields below carry their own limits in the same way.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)> _
    Public ReadOnly Property Debtor_PostCode() As String
        Get
            ' In design mode the getter returns a readable placeholder and never touches the
            ' lookup, so a designer can render the view without loaded data.
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            ' The ?. operator returns Nothing instead of throwing when no debtor is loaded.
            ' Through the <> "" test in the visibility getter, that Nothing then counts as empty.
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property

    ''' <summary>
    ''' Label text resolution: a per-field override from the user hook, otherwise a language-string
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Label() As String
        Get
            Dim s As String = ""
            ' s starts as "" and is passed to the hook. When the hook reports True, s is returned
            ' as it stands after the call, so an override can be any text, including empty.
            If UserGetLabelDsc("Debtor_PostCode", s) = True Then Return s
            ' The first argument is the lookup key and the second is the default text given with
            ' it. The key omits the Debtor_ prefix, so other views with a PostCode field can share
            ' the same key.
            Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End Get
    End Property

    ''' <summary>
    ''' Same decision as the county field. For example, a debtor with PostCode "" or with no debtor
    ''' lookup is hidden in Update_ReadOnly mode, but still shown in any other mode.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            ' Because Nothing equals "" in this comparison, this line needs no
                            ' separate null check.
                            Return (Debtor_PostCode <> "")
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The email column allows up to 100 characters, ten times the postcode limit.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)> _
    Public ReadOnly Property Debtor_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' No debtor loaded gives Nothing, which the visibility getter below treats as empty.
            Return Debtor_DebtorLK?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_Email", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property

    ''' <summary>
    ''' Read-only mode hides an empty email; every other mode shows it unless the hook says
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            Return (Debtor_Email <> "")
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Stored separately from Email in tblContact, with the same 100-character limit.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)> _
    Public ReadOnly Property Debtor_FinanceEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            ' Independent of Debtor_Email: either one can be empty while the other has a value.
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_FinanceEmail", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends only on this field's own value, not on Debtor_Email.
    ''' </summary>
    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            Return (Debtor_FinanceEmail <> "")
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Phone columns here allow 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> _
    Public ReadOnly Property Debtor_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            ' Passed through exactly as the lookup holds it; no formatting is applied.
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in read-only mode only when Mobile1 is Nothing or "".
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            Return (Debtor_Mobile1 <> "")
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same 20-character limit as Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> _
    Public ReadOnly Property Debtor_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            ' Read from the same debtor lookup as the other contact fields, so all of them change
            ' together when that lookup changes.
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
        End Get
    End Property

    ''' <summary>
    ''' Read-only mode hides an empty landline; other modes always show it without an override.
    ''' </summary>
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            Return (Debtor_LandLine1 <> "")
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' No MaxLength is given, unlike the string columns above; the value is a nullable Guid.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")> _
    Public ReadOnly Property Debtor_ZendevioContactID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing either when no debtor is loaded or when the debtor has no ID set;
            ' callers cannot tell these two cases apart.
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the key ZendevioContactID with its spaced default text.
    ''' </summary>
    Public ReadOnly Property Debtor_ZendevioContactID_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            ' For a Guid? property, IsNot Nothing only tests whether a value
                            ' is present. In read-only mode, a contact without a
                            ' ZendevioContactID hides the field.
                            Return (Debtor_ZendevioContactID IsNot Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean column. Design mode gives False, so a designer shows it unchecked.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> _
    Public ReadOnly Property Debtor_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' The lookup's flag is returned as a plain Boolean.
            Return Debtor_DebtorLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property

    ''' <summary>
    ''' This flag has no read-only branch. Because False is a meaningful answer rather than an empty
    ''' value, the field stays visible in every view mode unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A Select Case with only Case Else always returns True, whatever ViewMode
                        ' is.
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only the label and visibility of the Archive field appear here; the label uses the Archive
    ''' key with the same text as its default.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Debtor_Archive", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Like the Boolean flags, Archive is shown in every view mode when the hook gives no answer.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Fields from here on read the second lookup, ProspectusItem_ProspectusItemLK, and their
    ''' user-hook keys start with ProspectusItem_.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Prospectus")> _
    Public ReadOnly Property ProspectusItem_Prospectus() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no prospectus item is loaded or when its Prospectus reference is unset.
            Return ProspectusItem_ProspectusItemLK?.Prospectus
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Prospectus_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_Prospectus", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("Prospectus", "Prospectus")
        End Get
    End Property

    ''' <summary>
    ''' In read-only mode the field is shown only when a Prospectus reference is present, by the
    ''' same HasValue test as the contact ID above.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Prospectus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Prospectus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            Return (ProspectusItem_Prospectus IsNot Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable reference column; a missing venue gives Nothing.
    ''' </summary>
    <VSEditor("tblProspectusItem", "VenueID")> _
    Public ReadOnly Property ProspectusItem_VenueID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Read through the prospectus item lookup, like every field in this group.
            Return ProspectusItem_ProspectusItemLK?.VenueID
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_VenueID_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_VenueID", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
        End Get
    End Property

    ''' <summary>
    ''' Read-only mode hides the venue when no VenueID is set.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            Return (ProspectusItem_VenueID IsNot Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the neighbouring Guid fields, this one is non-nullable, so the getter always hands
    ''' back a Guid.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ServiceType")> _
    Public ReadOnly Property ProspectusItem_ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The lookup's ServiceType is returned as the property's non-nullable Guid.
            Return ProspectusItem_ProspectusItemLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ServiceType_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_ServiceType", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    ''' <summary>
    ''' With a non-nullable value there is no empty state to test, so view mode never hides this
    ''' field; only the hook can.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean column; design mode shows it as False.
    ''' </summary>
    <VSEditor("tblProspectusItem", "HireAvailable")> _
    Public ReadOnly Property ProspectusItem_HireAvailable() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ProspectusItem_ProspectusItemLK?.HireAvailable
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_HireAvailable_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_HireAvailable", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
        End Get
    End Property

    ''' <summary>
    ''' Always visible without a hook override, because False is a real answer and not an empty
    ''' value.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_HireAvailable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_HireAvailable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable reference to a form; Nothing means none is attached.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AdditionalInformationForm")> _
    Public ReadOnly Property ProspectusItem_AdditionalInformationForm() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing lookup and an unset form both come back as Nothing.
            Return ProspectusItem_ProspectusItemLK?.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AdditionalInformationForm_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_AdditionalInformationForm", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
        End Get
    End Property

    ''' <summary>
    ''' Read-only mode shows the field only when a form reference is present.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            Return (ProspectusItem_AdditionalInformationForm IsNot Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Separate from AdditionalInformationForm; each form reference is set and tested on its own.
    ''' </summary>
    <VSEditor("tblProspectusItem", "HireInformationForm")> _
    Public ReadOnly Property ProspectusItem_HireInformationForm() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProspectusItem_ProspectusItemLK?.HireInformationForm
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_HireInformationForm_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_HireInformationForm", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("HireInformationForm", "Hire Information Form")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in read-only mode when no hire form is set, whatever HireAvailable holds.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_HireInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_HireInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            Return (ProspectusItem_HireInformationForm IsNot Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean column read from the prospectus item.
    ''' </summary>
    <VSEditor("tblProspectusItem", "RequestCurrentLevel")> _
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ProspectusItem_ProspectusItemLK?.RequestCurrentLevel
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_RequestCurrentLevel", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("RequestCurrentLevel", "Request Current Level")
        End Get
    End Property

    ''' <summary>
    ''' No read-only test, so the flag shows in every view mode unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_RequestCurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_RequestCurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte holds 0 to 255. Design mode shows 1 as its sample value.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AgeFrom")> _
    Public ReadOnly Property ProspectusItem_AgeFrom() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup's age value is returned as the Byte property type.
            Return ProspectusItem_ProspectusItemLK?.AgeFrom
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AgeFrom_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_AgeFrom", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
        End Get
    End Property

    ''' <summary>
    ''' No read-only branch, so an AgeFrom of 0 is still shown. Contrast the school-year fields
    ''' below, where 0 hides the field.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same Byte range and design-mode sample as AgeFrom.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AgeTo")> _
    Public ReadOnly Property ProspectusItem_AgeTo() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ProspectusItem_ProspectusItemLK?.AgeTo
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AgeTo_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_AgeTo", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("AgeTo", "Age To")
        End Get
    End Property

    ''' <summary>
    ''' Always visible without an override; AgeTo is not checked against AgeFrom anywhere in these
    ''' getters.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer column; design mode shows 1.
    ''' </summary>
    <VSEditor("tblProspectusItem", "FromSchoolYear")> _
    Public ReadOnly Property ProspectusItem_FromSchoolYear() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup's school year is returned as the Integer property type.
            Return ProspectusItem_ProspectusItemLK?.FromSchoolYear
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_FromSchoolYear_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_FromSchoolYear", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
        End Get
    End Property

    ''' <summary>
    ''' In read-only mode this field, unlike the age fields, is hidden when its value is zero.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            ' For an Integer, comparing with Nothing means comparing with 0. A
                            ' FromSchoolYear of 7 gives True and the field shows; a value of 0
                            ' gives False and the field is hidden.
                            Return (ProspectusItem_FromSchoolYear <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer column, paired with FromSchoolYear.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ToSchoolYear")> _
    Public ReadOnly Property ProspectusItem_ToSchoolYear() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup's value is returned as an Integer.
            Return ProspectusItem_ProspectusItemLK?.ToSchoolYear
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ToSchoolYear_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_ToSchoolYear", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
        End Get
    End Property

    ''' <summary>
    ''' Hidden in read-only mode only when ToSchoolYear is 0, as with FromSchoolYear.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            ' <> Nothing is a test against 0 here. A negative year is not 0, so it
                            ' would still be shown.
                            Return (ProspectusItem_ToSchoolYear <> Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable reference to a teacher; Nothing means none is assigned.
    ''' </summary>
    <VSEditor("tblProspectusItem", "TeacherID")> _
    Public ReadOnly Property ProspectusItem_TeacherID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing either when the prospectus item is missing or when no teacher is
            ' set.
            Return ProspectusItem_ProspectusItemLK?.TeacherID
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_TeacherID_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_TeacherID", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
        End Get
    End Property

    ''' <summary>
    ''' Read-only mode hides the field when no TeacherID is present; other modes show it for entry.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update_ReadOnly
                            Return (ProspectusItem_TeacherID IsNot Nothing)
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable activity reference, read the same way as the other prospectus item Guids.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Activity")> _
    Public ReadOnly Property ProspectusItem_Activity() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing lookup and an unset activity both give Nothing.
            Return ProspectusItem_ProspectusItemLK?.Activity
        End Get
    End Property

    ''' <summary>
    ''' Same label lookup as the other fields, keyed by the user-hook name ProspectusItem_Activity
    ''' and then the language key Activity.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Activity_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ProspectusItem_Activity", s) = True Then Return s
            Return XperiosLanguage.GetLanguageString("Activity", "Activity")
        End Get
    End Property

End Class
