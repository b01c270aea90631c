' Exposes fields of the group member selected on RemissionEvidenceViewModel as read-only values,
' each paired with a label and a visibility flag. Every value getter reads
' GroupMemberID_GroupMemberLK afresh on each call. It returns fixed sample content when
' Bootstrapper.IsDesignMode is set, and Nothing, False or 0 when the lookup is Nothing. Each label
' getter first tries UserGetLabelDsc and otherwise asks XperiosLanguage for a keyed string with an
' English default. Each visibility getter starts from UserCodeCheckVisibility; when that returns
' Notspecified, several fields hide in View mode while their value is empty or has no value, so
' those getters call the value getters and, through them, the lookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Bootstrapper

Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "GroupMemberID_VATCode"
    ''' <summary>
    ''' Label for the VAT code field. UserGetLabelDsc is asked first under the property's own name.
    ''' Only when it returns False does the text come from XperiosLanguage under key VATCode, with
    ''' VATCode as the default text, so without an override the label reads VATCode.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_VATCode_Label As String
        Get
            ' Starts as an empty string, so if UserGetLabelDsc reports True without putting text
            ' into result, the getter returns "" rather than Nothing.
            Dim result As String = ""
            ' The key passed here is the full property name, while the fallback key is the bare
            ' column name; keep both strings in step with the property if it is renamed, because
            ' nothing ties them to it.
            If Not UserGetLabelDsc("GroupMemberID_VATCode", result) Then
                result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the VAT code field. Hide gives False and Show gives True. Notspecified gives
    ''' True whatever the ViewMode, so this field stays shown by default even in View mode. Any
    ''' other value gives False.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_VATCode_Visible As Boolean
        Get
            Dim result As Boolean
            ' UserCodeCheckVisibility receives the property name as a plain string, so the choice
            ' it returns applies to this field alone.
            Select Case UserCodeCheckVisibility("GroupMemberID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                ' A value outside the three handled enum members is treated as hidden rather than
                ' shown, so an unexpected result never makes a field appear.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_GroupDsc"
    ''' <summary>
    ''' Show GroupMemberID_GroupDsc (GroupDsc from LK tblGroup - Related to GroupMemberID_GroupDsc)
    ''' </summary>
    ''' <value>GroupMemberID_GroupDsc (GroupDsc)</value>
    ''' <returns>String</returns>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
    Public ReadOnly Property GroupMemberID_GroupDsc As String
        Get
            ' Returns the group description from the group-member lookup.
            ' GroupMemberID_GroupMemberLK is read on every call, so the result follows whatever
            ' that property returns at the moment; no value is held in this part of the class.
            Dim result As String
            ' In design mode the lookup is not touched and fixed text is returned instead. That
            ' text is non-empty, so GroupMemberID_GroupDsc_Visible treats the field as filled at
            ' design time.
            If Bootstrapper.IsDesignMode Then
                result = "(GroupDsc Value)"
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                ' With no lookup the result is Nothing rather than "". VB string equality counts
                ' Nothing as equal to "", so the View-mode emptiness test treats a missing lookup
                ' and an empty description alike.
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.GroupDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the group description. The fallback uses key GroupDsc with default text Group, so
    ''' without an override the label reads Group, not GroupDsc.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_GroupDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_GroupDsc", result) Then
                result = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the group description. Under Notspecified in View mode the field hides when
    ''' the description is empty. For example, a lookup of Nothing gives a value of Nothing, which
    ''' compares equal to "", so the result is False. In any other ViewMode the field is shown even
    ''' when empty.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_GroupDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Calls the value getter, so this test reaches GroupMemberID_GroupMemberLK
                        ' again. In design mode it sees the fixed text and so yields True.
                        If GroupMemberID_GroupDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_ServiceType"
    ''' <summary>
    ''' Group Member (Was Called Service Type) - ServiceType (Selected from LK tblGroupMember where OwnerID(config.json) = tblGroupMember.OwnerID)
    ''' </summary>
    ''' <value>GroupMemberID_ServiceType (id)</value>
    ''' <returns>Guid</returns>
    <VSEditor("tblGroup", "ServiceType")>
    Public ReadOnly Property GroupMemberID_ServiceType As Guid
        Get
            ' Returns the lookup's ServiceType as a non-nullable Guid. Unlike the Guid? fields
            ' further down, this property cannot represent absence as Nothing.
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                ' In design mode a well-formed Guid literal is parsed on each call, and the lookup
                ' is not read.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    ' Assigning Nothing to a VB Guid stores Guid's default value, not a null. A
                    ' missing lookup and a lookup whose ServiceType holds that default therefore
                    ' return the same Guid.
                    result = Nothing
                Else
                    result = lookup.ServiceType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the service type id. The fallback is key ServiceType with default text Service
    ''' Type. GroupMemberID_ServiceTypeDsc_Label falls back to the same English text under a
    ''' different key, so both labels read alike without overrides.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ServiceType", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the service type id. No emptiness test is made here: under Notspecified both
    ''' ViewMode branches give True, so the field is shown even when the lookup is Nothing. Only
    ''' Hide or an unhandled value hides it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_ServiceTypeDsc"
    ''' <summary>
    ''' Show GroupMemberID_ServiceTypeDsc (ServiceTypeDsc from LK tblServiceType - Related to GroupMemberID_ServiceType)
    ''' </summary>
    ''' <value>GroupMemberID_ServiceTypeDsc (ServiceTypeDsc)</value>
    ''' <returns>String</returns>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property GroupMemberID_ServiceTypeDsc As String
        Get
            ' Returns ServiceTypeDsc from the group-member lookup. Each getter in this file reads
            ' GroupMemberID_GroupMemberLK separately, so the id and its description come from two
            ' separate reads of that property.
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' The design-mode text is non-empty, which makes the View-mode emptiness test
                ' below pass at design time.
                result = "(ServiceTypeDsc Value)"
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ServiceTypeDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the service type description. The fallback is key ServiceTypeDsc with default text
    ''' Service Type, the same words as the ServiceType label.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceTypeDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ServiceTypeDsc", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the service type description. Under Notspecified in View mode it hides when
    ''' the description is Nothing or "". For example, a present lookup with ServiceTypeDsc of ""
    ''' gives False, and any non-empty text gives True. Other ViewModes always show it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceTypeDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A string of one space is not equal to "" in VB, so whitespace-only
                        ' descriptions still count as filled and stay visible.
                        If GroupMemberID_ServiceTypeDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_ServiceTypeCategory"
    ''' <summary>
    ''' Group Member (Was Called Service Type) - ServiceTypeCategory (Selected from LK tblGroupMember where OwnerID(config.json) = tblGroupMember.OwnerID)
    ''' </summary>
    ''' <value>GroupMemberID_ServiceTypeCategory (id)</value>
    ''' <returns>Byte</returns>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property GroupMemberID_ServiceTypeCategory As Byte
        Get
            ' Returns the service type category as a Byte. Design mode gives 1 and a missing
            ' lookup gives 0, so a result of 0 can come from no lookup or from a lookup whose own
            ' category is 0.
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, not 0, so design-time output is distinguishable from the
                ' missing-lookup result.
                result = 1
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = 0
                Else
                    result = lookup.ServiceTypeCategory
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the category. The fallback is key ServiceTypeCategory with default text Service
    ''' Type Category.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceTypeCategory_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ServiceTypeCategory", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the category. A Byte has no empty state and no zero test is made, so under
    ''' Notspecified the category is shown in every ViewMode. Only Hide or an unhandled value hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceTypeCategory_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_UseOfferProcess"
    ''' <summary>
    ''' Group Member (Was Called Service Type) - UseOfferProcess (Selected from LK tblGroupMember where OwnerID(config.json) = tblGroupMember.OwnerID)
    ''' </summary>
    ''' <value>GroupMemberID_UseOfferProcess (id)</value>
    ''' <returns>Boolean</returns>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property GroupMemberID_UseOfferProcess As Boolean
        Get
            ' Returns the UseOfferProcess flag from the lookup. Design mode and a missing lookup
            ' both give False, so False alone cannot tell whether a lookup was present. Read
            ' GroupMemberID_GroupMemberLK directly when that difference matters.
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.UseOfferProcess
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the offer-process flag. The fallback is key UseOfferProcess with default text Use
    ''' Offer Process.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_UseOfferProcess_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_UseOfferProcess", result) Then
                result = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the offer-process flag. No check is made on the flag's value: under
    ''' Notspecified the result is True in every ViewMode, so a False flag is still shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_UseOfferProcess_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_InvoiceFrequency"
    ''' <summary>
    ''' Show GroupMemberID_InvoiceFrequency (InvoiceFrequency from LK tblServiceType - Related to GroupMemberID_InvoiceFrequency)
    ''' </summary>
    ''' <value>GroupMemberID_InvoiceFrequency (InvoiceFrequency)</value>
    ''' <returns>String</returns>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property GroupMemberID_InvoiceFrequency As String
        Get
            ' Returns InvoiceFrequency from the group-member lookup, or Nothing when there is
            ' none. In design mode fixed text is returned instead, so the field counts as filled
            ' there.
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(InvoiceFrequency Value)"
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.InvoiceFrequency
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the invoice frequency. The fallback is key InvoiceFrequency with default text
    ''' Invoice Frequency.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InvoiceFrequency_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_InvoiceFrequency", result) Then
                result = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the invoice frequency. Under Notspecified in View mode it hides when the value
    ''' is Nothing or "", and any other string, even a single character, makes it visible. Outside
    ''' View mode it is always shown under Notspecified.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InvoiceFrequency_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This calls GroupMemberID_InvoiceFrequency, which reads the lookup once
                        ' more. Each visibility check thus costs one extra lookup read.
                        If GroupMemberID_InvoiceFrequency = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_DirectPurchase"
    ''' <summary>
    ''' Group Member (Was Called Service Type) - DirectPurchase (Selected from LK tblGroupMember where OwnerID(config.json) = tblGroupMember.OwnerID)
    ''' </summary>
    ''' <value>GroupMemberID_DirectPurchase (id)</value>
    ''' <returns>Boolean</returns>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property GroupMemberID_DirectPurchase As Boolean
        Get
            ' Returns the DirectPurchase flag, following the same pattern as
            ' GroupMemberID_UseOfferProcess. False is returned in design mode, when the lookup is
            ' missing, and when the lookup's flag is False.
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.DirectPurchase
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the direct purchase flag. The fallback is key DirectPurchase with default text
    ''' Direct Purchase.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DirectPurchase_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_DirectPurchase", result) Then
                result = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the direct purchase flag. Under Notspecified it is True in every ViewMode, so
    ''' the flag is shown whether it is True or False.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DirectPurchase_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_FirstName"
    ''' <summary>
    ''' Show GroupMemberID_FirstName (FirstName from LK tblContact - Related to GroupMemberID_FirstName)
    ''' </summary>
    ''' <value>GroupMemberID_FirstName (FirstName)</value>
    ''' <returns>String</returns>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property GroupMemberID_FirstName As String
        Get
            ' Returns the contact first name from the group-member lookup, or Nothing when there
            ' is no lookup. In design mode fixed non-empty text is returned, so the field is
            ' visible at design time.
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(FirstName Value)"
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.FirstName
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the first name. The fallback is key FirstName with default text First Name.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_FirstName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_FirstName", result) Then
                result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first name. Under Notspecified in View mode it hides when the name is
    ''' Nothing or "". For example, a member with an empty first name and a filled last name shows
    ''' only the last name field. In other ViewModes both stay shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_FirstName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_FirstName = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_LastName"
    ''' <summary>
    ''' Show GroupMemberID_LastName (LastName from LK tblContact - Related to GroupMemberID_LastName)
    ''' </summary>
    ''' <value>GroupMemberID_LastName (LastName)</value>
    ''' <returns>String</returns>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property GroupMemberID_LastName As String
        Get
            ' Returns the contact last name from the lookup in the same way as the first name:
            ' Nothing without a lookup, fixed text in design mode.
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(LastName Value)"
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.LastName
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the last name. The fallback is key LastName with default text Last Name.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LastName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LastName", result) Then
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the last name. It is tested on its own value only, so it can hide while the
    ''' first name stays visible, and the other way round.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LastName_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_LastName = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_BlockAllCommunication"
    ''' <summary>
    ''' Group Member (Was Called Service Type) - BlockAllCommunication (Selected from LK tblGroupMember where OwnerID(config.json) = tblGroupMember.OwnerID)
    ''' </summary>
    ''' <value>GroupMemberID_BlockAllCommunication (id)</value>
    ''' <returns>Boolean</returns>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property GroupMemberID_BlockAllCommunication As Boolean
        Get
            ' Returns the lookup's BlockAllCommunication flag. A missing lookup also gives False,
            ' so a consumer reading False cannot tell an unblocked contact from no selected
            ' member. Check GroupMemberID_GroupMemberLK itself when that matters.
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.BlockAllCommunication
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the communication block flag. The fallback is key BlockAllCommunication with
    ''' default text Block All Communication.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_BlockAllCommunication", result) Then
                result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the communication block flag. Under Notspecified both ViewMode branches give
    ''' True, so the flag is shown even when it is False or no lookup is present.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        result = True
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_ProgressedFrom"
    ''' <summary>
    ''' Group Member (Was Called Service Type) - ProgressedFrom (Selected from LK tblGroupMember where OwnerID(config.json) = tblGroupMember.OwnerID)
    ''' </summary>
    ''' <value>GroupMemberID_ProgressedFrom (id)</value>
    ''' <returns>Guid?</returns>
    <VSEditor("tblGroupMember", "ProgressedFrom")>
    Public ReadOnly Property GroupMemberID_ProgressedFrom As Guid?
        Get
            ' Returns ProgressedFrom as a nullable Guid. It is Nothing when there is no lookup,
            ' and otherwise the lookup's own Guid?, which may itself be Nothing. The design-mode
            ' Guid always has a value, so HasValue is True at design time.
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ProgressedFrom
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the progressed-from reference. The fallback is key ProgressedFrom with default
    ''' text Progressed From.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedFrom_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ProgressedFrom", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the progressed-from reference, tested with HasValue rather than a string
    ''' comparison. Under Notspecified in View mode it hides only when the Guid? is Nothing, which
    ''' covers both a missing lookup and a lookup without ProgressedFrom.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedFrom_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_ProgressedFrom.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_ProgressedTo"
    ''' <summary>
    ''' Group Member (Was Called Service Type) - ProgressedTo (Selected from LK tblGroupMember where OwnerID(config.json) = tblGroupMember.OwnerID)
    ''' </summary>
    ''' <value>GroupMemberID_ProgressedTo (id)</value>
    ''' <returns>Guid?</returns>
    <VSEditor("tblGroupMember", "ProgressedTo")>
    Public ReadOnly Property GroupMemberID_ProgressedTo As Guid?
        Get
            ' Returns ProgressedTo as a nullable Guid, following the same rules as
            ' GroupMemberID_ProgressedFrom: Nothing without a lookup, the lookup's own value
            ' otherwise, and a parsed literal in design mode.
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ProgressedTo
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the progressed-to reference. The fallback is key ProgressedTo with default text
    ''' Progressed To.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedTo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ProgressedTo", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the progressed-to reference. Under Notspecified in View mode it is shown only
    ''' when the Guid? has a value, whatever that value is. Other ViewModes always show it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedTo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_ProgressedTo.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_ProgressedNotification"
    ''' <summary>
    ''' Group Member (Was Called Service Type) - ProgressedNotification (Selected from LK tblGroupMember where OwnerID(config.json) = tblGroupMember.OwnerID)
    ''' </summary>
    ''' <value>GroupMemberID_ProgressedNotification (id)</value>
    ''' <returns>Date?</returns>
    <VSEditor("tblGroupMember", "ProgressedNotification")>
    Public ReadOnly Property GroupMemberID_ProgressedNotification As DateTime?
        Get
            ' Returns the progressed notification date as a DateTime?, or Nothing when there is no
            ' lookup. In design mode the date comes from CDate on a day-month-year literal, which
            ' VB parses under the current culture.
            Dim result As DateTime?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.ProgressedNotification
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text for the notification date. UserGetFormattedValue may supply it. Otherwise, when
    ''' the date has a value, it is formatted as dd-MMM-yy; for example, 1 January 2000 under an
    ''' English UI culture becomes 01-Jan-00. With no date and no override the result stays "".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedNotification_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("GroupMemberID_ProgressedNotification", result) Then
                ' The value getter runs here and again in the next line, so the lookup is read
                ' twice per formatted read. The HasValue test keeps result at "" for a missing
                ' date.
                If GroupMemberID_ProgressedNotification.HasValue Then
                    ' A DateTime? that has a value boxes as a plain DateTime, so the dd-MMM-yy
                    ' format applies to the date itself. Month abbreviations follow
                    ' CurrentUICulture, not CurrentCulture, so they change with the UI language.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_ProgressedNotification)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the notification date. The fallback is key ProgressedNotification with default
    ''' text Progressed Notification.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedNotification_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_ProgressedNotification", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the notification date. It tests the raw DateTime? rather than the formatted
    ''' text, so under Notspecified in View mode a date with a value is shown even if
    ''' UserGetFormattedValue supplied empty text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedNotification_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_ProgressedNotification.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_TransferedFrom"
    ''' <summary>
    ''' Group Member (Was Called Service Type) - TransferedFrom (Selected from LK tblGroupMember where OwnerID(config.json) = tblGroupMember.OwnerID)
    ''' </summary>
    ''' <value>GroupMemberID_TransferedFrom (id)</value>
    ''' <returns>Guid?</returns>
    <VSEditor("tblGroupMember", "TransferedFrom")>
    Public ReadOnly Property GroupMemberID_TransferedFrom As Guid?
        Get
            ' Returns TransferedFrom as a nullable Guid: Nothing without a lookup, the lookup's
            ' value otherwise, and a parsed literal with a value in design mode. The property
            ' keeps the spelling used by the lookup member.
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.TransferedFrom
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the transferred-from reference. The fallback is key TransferedFrom with default
    ''' text Transfered From, spelled as the key is.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_TransferedFrom_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_TransferedFrom", result) Then
                result = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the transferred-from reference. Under Notspecified in View mode it hides when
    ''' the Guid? has no value. For example, a lookup present but with TransferedFrom of Nothing
    ''' gives False.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_TransferedFrom_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_TransferedFrom.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_TransferedTo"
    ''' <summary>
    ''' Group Member (Was Called Service Type) - TransferedTo (Selected from LK tblGroupMember where OwnerID(config.json) = tblGroupMember.OwnerID)
    ''' </summary>
    ''' <value>GroupMemberID_TransferedTo (id)</value>
    ''' <returns>Guid?</returns>
    <VSEditor("tblGroupMember", "TransferedTo")>
    Public ReadOnly Property GroupMemberID_TransferedTo As Guid?
        Get
            ' Returns TransferedTo as a nullable Guid under the same rules as
            ' GroupMemberID_TransferedFrom.
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.TransferedTo
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the transferred-to reference. The fallback is key TransferedTo with default text
    ''' Transfered To.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_TransferedTo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_TransferedTo", result) Then
                result = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the transferred-to reference. It is tested on its own HasValue, so the from
    ''' and to references can be shown or hidden independently in View mode.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_TransferedTo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_TransferedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_TransferedTo.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_LedgerCode"
    ''' <summary>
    ''' Group Member (Was Called Service Type) - LedgerCode (Selected from LK tblGroupMember where OwnerID(config.json) = tblGroupMember.OwnerID)
    ''' </summary>
    ''' <value>GroupMemberID_LedgerCode (id)</value>
    ''' <returns>Guid?</returns>
    <VSEditor("tblGroup", "LedgerCode")>
    Public ReadOnly Property GroupMemberID_LedgerCode As Guid?
        Get
            ' Returns the ledger code id as a Guid?. Unlike GroupMemberID_ServiceType it is
            ' nullable, so a missing lookup survives as Nothing and the visibility test can rely
            ' on HasValue.
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.LedgerCode
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the ledger code id. The fallback is key LedgerCode with default text Ledger Code.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LedgerCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LedgerCode", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the ledger code id. Under Notspecified in View mode it hides when the Guid?
    ''' has no value; in design mode the parsed Guid has a value, so it shows.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LedgerCode_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_LedgerCode.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_LedgerCodeDsc"
    ''' <summary>
    ''' Show GroupMemberID_LedgerCodeDsc (LedgerCodeDsc from LK tblLedgerCode - Related to GroupMemberID_LedgerCode)
    ''' </summary>
    ''' <value>GroupMemberID_LedgerCodeDsc (LedgerCodeDsc)</value>
    ''' <returns>String</returns>
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property GroupMemberID_LedgerCodeDsc As String
        Get
            ' Returns LedgerCodeDsc from the group-member lookup, or Nothing when there is none.
            ' In design mode fixed text is returned without reading the lookup.
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(LedgerCodeDsc Value)"
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.LedgerCodeDsc
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the ledger description. The fallback is key LedgerCodeDsc with default text Ledger
    ''' Code, so without an override it reads the same as GroupMemberID_LedgerCode_Label.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LedgerCodeDsc_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LedgerCodeDsc", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the ledger description. Under Notspecified in View mode it hides when the
    ''' description is Nothing or "". This is independent of GroupMemberID_LedgerCode, so a present
    ''' id with an empty description hides only the description.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LedgerCodeDsc_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_LedgerCodeDsc = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_LedgerCodeRef"
    ''' <summary>
    ''' Show GroupMemberID_LedgerCodeRef (LedgerCodeRef from LK tblLedgerCode - Related to GroupMemberID_LedgerCode)
    ''' </summary>
    ''' <value>GroupMemberID_LedgerCodeRef (LedgerCodeRef)</value>
    ''' <returns>String</returns>
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property GroupMemberID_LedgerCodeRef As String
        Get
            ' Returns LedgerCodeRef from the same lookup, giving Nothing without a lookup and
            ' fixed text in design mode.
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(LedgerCodeRef Value)"
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.LedgerCodeRef
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the ledger reference. The fallback is key LedgerCodeRef with default text Ledger
    ''' Code Ref.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LedgerCodeRef_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LedgerCodeRef", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the ledger reference. It follows the same Nothing-or-empty test as the
    ''' description, so in View mode either of the two can hide while the other stays visible.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LedgerCodeRef_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If GroupMemberID_LedgerCodeRef = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
#Region "GroupMemberID_Area"
    ''' <summary>
    ''' Group Member (Was Called Service Type) - Area (Selected from LK tblGroupMember where OwnerID(config.json) = tblGroupMember.OwnerID)
    ''' </summary>
    ''' <value>GroupMemberID_Area (id)</value>
    ''' <returns>Guid?</returns>
    <VSEditor("tblCentre", "Area")>
    Public ReadOnly Property GroupMemberID_Area As Guid?
        Get
            ' Returns the Area id as a nullable Guid: Nothing without a lookup, the lookup's Area
            ' otherwise, and a parsed literal in design mode.
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.Area
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the area. The fallback key and default text are both Area, so the label reads Area
    ''' with or without the language lookup unless UserGetLabelDsc overrides it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Area_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Area", result) Then
                result = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the area. Hide gives False, Show gives True, and any unhandled value gives
    ''' False. Under Notspecified in View mode it is shown only when the Guid? has a value, and in
    ''' other ViewModes it is always shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Area_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not GroupMemberID_Area.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region
End Class
