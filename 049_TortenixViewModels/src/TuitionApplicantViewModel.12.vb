' Exposes fields of the activity-plan lookup to the view as read-only properties, with each field
' split into a value, a label and a visibility flag. Every value getter returns a fixed
' placeholder in design mode, otherwise reads ActivityPlan_ActivityPlanLK and returns Nothing when
' that lookup is absent. Labels try UserGetLabelDsc with the full property name first and fall
' back to GetTextString with a shorter key and an English default. Visibility comes from
' UserCodeCheckVisibility. Under ConditionallyVisible, only the String fields look at ViewMode: in
' read-only mode they hide when empty, by calling their own value getter again.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "Activity Plan LK"

#Region "Property ActivityPlan_ProgressPupils"

    ''' <summary>
    ''' Visibility for the ActivityPlan_ProgressPupils key. Only NeverVisible and unrecognised
    ''' results give False. AlwaysVisible and ConditionallyVisible both give True, whatever the view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ProgressPupils_Visible As Boolean
        Get

            ' The key passed in is the property's own name without the _Visible suffix. Renaming
            ' the property without changing this string leaves it keyed to the old name.
            Select Case UserCodeCheckVisibility("ActivityPlan_ProgressPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    ' Both arms return True, so the read-only test changes nothing here. Compare
                    ' the String fields below, where this arm also checks the value for emptiness.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        Return True
                    Else

                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_LinkedToTerms"
    ''' <summary>
    ''' The attribute names table tblActivityPlan and column LinkedToTerms. Unlike the text fields
    ''' in this file, it carries no MaxLength.
    ''' </summary>
    <VSEditor("tblActivityPlan", "LinkedToTerms")>
    Public ReadOnly Property ActivityPlan_LinkedToTerms As Boolean
        Get
            ' In the designer there is no lookup to read, so a fixed False is returned before
            ' ActivityPlan_ActivityPlanLK is touched.
            If Bootstrapper.isDesignMode = True Then Return False
            Dim vm = ActivityPlan_ActivityPlanLK
            ' Returning Nothing from a Boolean property yields False in VB. A missing lookup
            ' therefore looks the same to the view as a plan whose LinkedToTerms is False.
            If vm Is Nothing Then Return Nothing

            Return vm.LinkedToTerms

        End Get
    End Property

    ''' <summary>
    ''' Label resolution has two steps. UserGetLabelDsc is asked first with the full key
    ''' ActivityPlan_LinkedToTerms, and if it reports True, LabelTxt is returned as it stands.
    ''' Otherwise GetTextString resolves the shorter key LinkedToTerms, with "Linked To Terms" as
    ''' its default.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_LinkedToTerms_Label As String
        Get
            ' Starting from "" means that, if UserGetLabelDsc reports True without filling
            ' LabelTxt, the label comes back empty rather than Nothing.
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_LinkedToTerms", LabelTxt) Then
                LabelTxt = GetTextString("LinkedToTerms", "Linked To Terms")
            End If

            Return LabelTxt
        End Get
    End Property

    ''' <summary>
    ''' Same decision table as ActivityPlan_ProgressPupils_Visible. A False value never hides this
    ''' field, because only the String fields test their value.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_LinkedToTerms_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_LinkedToTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_ActivityDsc"
    ''' <summary>
    ''' Column ActivityDsc of tblActivity, with a MaxLength of 100 in the attribute. The getter
    ''' reads the value through the lookup view model.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityDsc As String
        Get
            ' The design placeholder is non-empty. In design mode, the read-only emptiness test in
            ' ActivityPlan_ActivityDsc_Visible therefore finds a value.
            If Bootstrapper.isDesignMode = True Then Return "(ActivityDsc Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            ' For a String property, Nothing is returned as is. Comparisons such as
            ' ActivityPlan_ActivityDsc = "" still treat it as empty, because VB's string =
            ' operator equates Nothing with "".
            If vm Is Nothing Then Return Nothing

            Return vm.ActivityDsc

        End Get
    End Property

    ''' <summary>
    ''' The UserGetLabelDsc key is specific to this property. The GetTextString key drops the
    ''' ActivityPlan_ prefix, so its fallback text is looked up under the plain column name
    ''' ActivityDsc.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityDsc_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_ActivityDsc", LabelTxt) Then
                LabelTxt = GetTextString("ActivityDsc", "Activity")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityDsc_Visible As Boolean
        Get

            ' Decision table: NeverVisible gives False and AlwaysVisible gives True.
            ' ConditionallyVisible depends on ViewMode and, in read-only mode, on the value.
            ' Anything else gives False.
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Worked case: ConditionallyVisible with ViewMode Readonly and no lookup
                        ' loaded. ActivityPlan_ActivityDsc returns Nothing, Nothing = "" is True,
                        ' and the field is hidden. The same state in any other view mode returns
                        ' True.
                        If ActivityPlan_ActivityDsc = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_ActivityGroupDsc"
    ''' <summary>
    ''' Column ActivityGroupDsc of tblActivityGroup, with a MaxLength of 30 in the attribute, the
    ''' shortest text limit among the activity fields here.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc As String
        Get
            ' The placeholder names the column, so several design-time fields stay distinguishable
            ' on the design surface.
            If Bootstrapper.isDesignMode = True Then Return "(ActivityGroupDsc Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            ' A missing lookup yields Nothing, which the read-only visibility test below counts as
            ' empty.
            If vm Is Nothing Then Return Nothing

            Return vm.ActivityGroupDsc

        End Get
    End Property

    ''' <summary>
    ''' Falls back to GetTextString("ActivityGroupDsc", "Activity Group") when UserGetLabelDsc
    ''' reports False for the full key.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_ActivityGroupDsc", LabelTxt) Then
                LabelTxt = GetTextString("ActivityGroupDsc", "Activity Group")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Visible As Boolean
        Get

            ' Keyed by the full property name, matching the key that
            ' ActivityPlan_ActivityGroupDsc_Label passes to UserGetLabelDsc.
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Example: a group description "Music" in read-only mode keeps the field
                        ' visible, while "" or Nothing hides it. This getter re-reads
                        ' ActivityPlan_ActivityGroupDsc, and therefore
                        ' ActivityPlan_ActivityPlanLK, on each call.
                        If ActivityPlan_ActivityGroupDsc = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_ServiceTypeDsc"
    ''' <summary>
    ''' Column ServiceTypeDsc of tblServiceType, with a MaxLength of 100. The category below comes
    ''' from the same table.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc As String
        Get
            ' Design-time text for the service type description. It is non-empty, so the read-only
            ' emptiness check passes in the designer.
            If Bootstrapper.isDesignMode = True Then Return "(ServiceTypeDsc Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            ' A missing lookup yields Nothing, and the matching _Visible getter hides the field in
            ' read-only mode under ConditionallyVisible.
            If vm Is Nothing Then Return Nothing

            Return vm.ServiceTypeDsc

        End Get
    End Property

    ''' <summary>
    ''' Label key ActivityPlan_ServiceTypeDsc for the user lookup, and ServiceTypeDsc with default
    ''' "Service Type" for GetTextString.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_ServiceTypeDsc", LabelTxt) Then
                LabelTxt = GetTextString("ServiceTypeDsc", "Service Type")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Only read-only mode hides an empty service type description. Any other
                        ' ViewMode value returns True regardless of content.
                        If ActivityPlan_ServiceTypeDsc = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_ServiceTypeCategory"
    ''' <summary>
    ''' Column ServiceTypeCategory of tblServiceType. The value is a nullable Byte, and the
    ''' attribute carries no MaxLength.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory As Byte?
        Get
            ' Design mode returns 1, which widens to a Byte? holding 1.
            If Bootstrapper.isDesignMode = True Then Return 1
            Dim vm = ActivityPlan_ActivityPlanLK
            ' Nothing here is a Byte? without a value, not zero. The view can therefore tell a
            ' missing lookup apart from a category of 0.
            If vm Is Nothing Then Return Nothing

            Return vm.ServiceTypeCategory

        End Get
    End Property

    ''' <summary>
    ''' Fallback label "Service Type Category" under key ServiceTypeCategory, used when
    ''' UserGetLabelDsc reports False.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_ServiceTypeCategory", LabelTxt) Then
                LabelTxt = GetTextString("ServiceTypeCategory", "Service Type Category")
            End If

            Return LabelTxt
        End Get
    End Property

    ''' <summary>
    ''' Numeric field, so there is no emptiness test. Under ConditionallyVisible, a category without
    ''' a value is still shown in read-only mode.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_DebtorIndividual"
    ''' <summary>
    ''' Column DebtorIndividual of tblContact, exposed as a nullable Boolean. The debtor and pupil
    ''' fields below come from the same table.
    ''' </summary>
    <VSEditor("tblContact", "DebtorIndividual")>
    Public ReadOnly Property ActivityPlan_DebtorIndividual As Boolean?
        Get
            ' The design-time value is a Boolean? holding False.
            If Bootstrapper.isDesignMode = True Then Return False
            Dim vm = ActivityPlan_ActivityPlanLK
            ' Unlike ActivityPlan_LinkedToTerms, the property type is Boolean?. Nothing therefore
            ' stays an empty value instead of becoming False.
            If vm Is Nothing Then Return Nothing

            Return vm.DebtorIndividual

        End Get
    End Property

    ''' <summary>
    ''' Label "Debtor Individual" unless UserGetLabelDsc supplies one for
    ''' ActivityPlan_DebtorIndividual.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorIndividual_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorIndividual", LabelTxt) Then
                LabelTxt = GetTextString("DebtorIndividual", "Debtor Individual")
            End If

            Return LabelTxt
        End Get
    End Property

    ''' <summary>
    ''' Same decision table as the other non-text fields. Under ConditionallyVisible it returns True
    ''' in every view mode, even when the value is Nothing.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorIndividual_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_DebtorFirstName"
    ''' <summary>
    ''' Column DebtorFirstName of tblContact, with a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorFirstName As String
        Get
            ' This placeholder is the same text that ActivityPlan_PupilFirstName returns in design
            ' mode, so both fields read identically there.
            If Bootstrapper.isDesignMode = True Then Return "(FirstName Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            Return vm.DebtorFirstName

        End Get
    End Property

    ''' <summary>
    ''' Label key ActivityPlan_DebtorFirstName, with fallback "Debtor First Name" under
    ''' DebtorFirstName.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorFirstName_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorFirstName", LabelTxt) Then
                LabelTxt = GetTextString("DebtorFirstName", "Debtor First Name")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorFirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Read-only mode hides a debtor with no first name. That includes the case
                        ' where no lookup is loaded and the value is Nothing.
                        If ActivityPlan_DebtorFirstName = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_DebtorLastName"
    ''' <summary>
    ''' Column DebtorLastName of tblContact, with a MaxLength of 30, matching the first-name limit.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorLastName As String
        Get
            ' Shares this placeholder text with ActivityPlan_PupilLastName.
            If Bootstrapper.isDesignMode = True Then Return "(LastName Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            Return vm.DebtorLastName

        End Get
    End Property

    ''' <summary>
    ''' Label falls back to "Debtor Last Name" when UserGetLabelDsc reports False.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorLastName_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorLastName", LabelTxt) Then
                LabelTxt = GetTextString("DebtorLastName", "Debtor Last Name")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLastName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Each field's emptiness is tested on its own. A debtor with a last name
                        ' but no first name shows only the last-name field in read-only mode.
                        If ActivityPlan_DebtorLastName = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_DebtorContactName"
    ''' <summary>
    ''' Column DebtorContactName of tblContact, with a MaxLength of 100, longer than the separate
    ''' first and last name fields.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorContactName As String
        Get
            ' Design-time placeholder for the contact name.
            If Bootstrapper.isDesignMode = True Then Return "(ContactName Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            Return vm.DebtorContactName

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorContactName_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorContactName", LabelTxt) Then
                LabelTxt = GetTextString("DebtorContactName", "Debtor Contact Name")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorContactName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Example: DebtorContactName "" with DebtorLastName set in read-only mode
                        ' hides the contact name and shows the last name.
                        If ActivityPlan_DebtorContactName = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_DebtorAddressLine1"
    ''' <summary>
    ''' Column DebtorAddressLine1 of tblContact, with a MaxLength of 50, shared with the second
    ''' address line and the town.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLine1", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1 As String
        Get
            ' The placeholder omits the Debtor prefix that the property and column names carry.
            If Bootstrapper.isDesignMode = True Then Return "(AddressLine1 Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            Return vm.DebtorAddressLine1

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorAddressLine1", LabelTxt) Then
                LabelTxt = GetTextString("DebtorAddressLine1", "Debtor Address Line 1")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorAddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' In read-only mode an empty first address line is hidden on its own,
                        ' independently of the second line, town and post code.
                        If ActivityPlan_DebtorAddressLine1 = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_DebtorAddressLin2"
    ''' <summary>
    ''' Property, column, label and visibility keys all use the spelling DebtorAddressLin2, while
    ''' the design placeholder says AddressLine2. Renaming the property means changing each of these
    ''' string keys to keep them in step.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLin2", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2 As String
        Get
            If Bootstrapper.isDesignMode = True Then Return "(AddressLine2 Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            ' Reads vm.DebtorAddressLin2 with the same spelling as the property.
            Return vm.DebtorAddressLin2

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorAddressLin2", LabelTxt) Then
                ' When no user label exists, the fallback text shown is "Debtor Address Lin 2", as
                ' written.
                LabelTxt = GetTextString("DebtorAddressLin2", "Debtor Address Lin 2")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorAddressLin2")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' An empty second address line is hidden in read-only mode but shown in
                        ' every other view mode.
                        If ActivityPlan_DebtorAddressLin2 = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_DebtorTown"
    ''' <summary>
    ''' Column DebtorTown of tblContact, with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblContact", "DebtorTown", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorTown As String
        Get
            ' Design-time placeholder for the town.
            If Bootstrapper.isDesignMode = True Then Return "(Town Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            Return vm.DebtorTown

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorTown_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorTown", LabelTxt) Then
                ' Fallback label "Debtor Town" under GetTextString key DebtorTown.
                LabelTxt = GetTextString("DebtorTown", "Debtor Town")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorTown_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorTown")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Hidden in read-only mode when the town is "" or Nothing.
                        If ActivityPlan_DebtorTown = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_DebtorPostCode"
    ''' <summary>
    ''' Column DebtorPostCode of tblContact, with a MaxLength of 10, the shortest limit in this
    ''' file.
    ''' </summary>
    <VSEditor("tblContact", "DebtorPostCode", MaxLength:=10)>
    Public ReadOnly Property ActivityPlan_DebtorPostCode As String
        Get
            ' Design-time placeholder for the post code.
            If Bootstrapper.isDesignMode = True Then Return "(PostCode Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            Return vm.DebtorPostCode

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorPostCode_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorPostCode", LabelTxt) Then
                ' Fallback label "Debtor Post Code" under GetTextString key DebtorPostCode.
                LabelTxt = GetTextString("DebtorPostCode", "Debtor Post Code")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorPostCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorPostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' An empty post code is hidden in read-only mode, whether or not the other
                        ' address lines hold values.
                        If ActivityPlan_DebtorPostCode = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_DebtorLandLine1"
    ''' <summary>
    ''' Column DebtorLandLine1 of tblContact, with a MaxLength of 20, the same as the mobile number.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLandLine1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorLandLine1 As String
        Get
            ' Design-time placeholder for the landline number.
            If Bootstrapper.isDesignMode = True Then Return "(LandLine1 Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            Return vm.DebtorLandLine1

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorLandLine1", LabelTxt) Then
                LabelTxt = GetTextString("DebtorLandLine1", "Debtor Land Line 1")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorLandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Read-only mode shows the landline only when it is non-empty. The mobile
                        ' number below is judged on its own.
                        If ActivityPlan_DebtorLandLine1 = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_DebtorMobile1"
    ''' <summary>
    ''' Column DebtorMobile1 of tblContact, with a MaxLength of 20.
    ''' </summary>
    <VSEditor("tblContact", "DebtorMobile1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorMobile1 As String
        Get
            ' Design-time placeholder for the mobile number.
            If Bootstrapper.isDesignMode = True Then Return "(Mobile1 Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            Return vm.DebtorMobile1

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorMobile1_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorMobile1", LabelTxt) Then
                ' Fallback label "Debtor Mobile 1" under GetTextString key DebtorMobile1.
                LabelTxt = GetTextString("DebtorMobile1", "Debtor Mobile 1")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorMobile1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorMobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Example: a landline set and mobile empty in read-only mode shows only
                        ' the landline field.
                        If ActivityPlan_DebtorMobile1 = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_DebtorEmail"
    ''' <summary>
    ''' Column DebtorEmail of tblContact, with a MaxLength of 100, the same as
    ''' ActivityPlan_PupilEmail.
    ''' </summary>
    <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorEmail As String
        Get
            ' This placeholder is the same text that ActivityPlan_PupilEmail returns in design
            ' mode.
            If Bootstrapper.isDesignMode = True Then Return "(Email Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            Return vm.DebtorEmail

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorEmail_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorEmail", LabelTxt) Then
                ' Fallback label "Debtor Email" under GetTextString key DebtorEmail.
                LabelTxt = GetTextString("DebtorEmail", "Debtor Email")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Hidden in read-only mode when no debtor email is present.
                        If ActivityPlan_DebtorEmail = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_PupilFirstName"
    ''' <summary>
    ''' The pupil fields come from the same ActivityPlan_ActivityPlanLK lookup as the debtor fields.
    ''' When that lookup is absent, both sets return Nothing together.
    ''' </summary>
    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_PupilFirstName As String
        Get
            ' Same placeholder text as ActivityPlan_DebtorFirstName.
            If Bootstrapper.isDesignMode = True Then Return "(FirstName Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            Return vm.PupilFirstName

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_PupilFirstName_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_PupilFirstName", LabelTxt) Then
                ' Fallback label "Pupil First Name" under GetTextString key PupilFirstName.
                LabelTxt = GetTextString("PupilFirstName", "Pupil First Name")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_PupilFirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Read-only mode hides an empty pupil first name, independently of the
                        ' debtor's.
                        If ActivityPlan_PupilFirstName = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_PupilLastName"
    ''' <summary>
    ''' Column PupilLastName of tblContact, with a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblContact", "PupilLastName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_PupilLastName As String
        Get
            ' Same placeholder text as ActivityPlan_DebtorLastName.
            If Bootstrapper.isDesignMode = True Then Return "(LastName Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            Return vm.PupilLastName

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_PupilLastName_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_PupilLastName", LabelTxt) Then
                ' Fallback label "Pupil Last Name" under GetTextString key PupilLastName.
                LabelTxt = GetTextString("PupilLastName", "Pupil Last Name")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_PupilLastName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Read-only mode hides an empty pupil last name. Other view modes always
                        ' show it under ConditionallyVisible.
                        If ActivityPlan_PupilLastName = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#Region "Property ActivityPlan_PupilEmail"
    ''' <summary>
    ''' Column PupilEmail of tblContact, with a MaxLength of 100.
    ''' </summary>
    <VSEditor("tblContact", "PupilEmail", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_PupilEmail As String
        Get
            ' Same placeholder text as ActivityPlan_DebtorEmail.
            If Bootstrapper.isDesignMode = True Then Return "(Email Value)"
            Dim vm = ActivityPlan_ActivityPlanLK
            If vm Is Nothing Then Return Nothing

            Return vm.PupilEmail

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_PupilEmail_Label As String
        Get
            Dim LabelTxt As String = ""
            If Not UserGetLabelDsc("ActivityPlan_PupilEmail", LabelTxt) Then
                ' Fallback label "Pupil Email" under GetTextString key PupilEmail.
                LabelTxt = GetTextString("PupilEmail", "Pupil Email")
            End If

            Return LabelTxt
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_PupilEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityPlan_PupilEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionallyVisible

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Readonly Then
                        ' Last of the String fields in this file. Like the others, it re-reads its
                        ' value, and so the lookup, each time visibility is evaluated in read-only
                        ' mode.
                        If ActivityPlan_PupilEmail = "" Then Return False
                        Return True
                    Else

                        Return True
                    End If
                Case Else
                    Return False
            End Select


        End Get
    End Property

#End Region

#End Region

End Class
