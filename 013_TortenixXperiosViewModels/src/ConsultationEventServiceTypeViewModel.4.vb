' Serves read-only display fields for the view model, each read from one of two lookup objects:
' ActivityPlan_ActivityPlanLK or Audition_AuditionLK. Most fields come as a trio: a value getter,
' a _Label caption getter and a _Visible flag getter. Audition_StartDate instead pairs a
' _Formatted text getter with its caption. Each value getter checks Bootstrapper.IsDesignMode
' first and returns a fixed placeholder, so a designer can render without data. At run time it
' reads through the null-conditional operator, so a missing lookup yields Nothing or a stated
' fallback. Most _Visible getters read their own value property, so visibility follows the current
' lookup data.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModel

    ''' <summary>
    ''' The value is computed on every read from ActivityPlan_ActivityPlanLK and has no backing
    ''' field, so it reflects whatever lookup object is current at that moment. The attribute
    ''' carries tblActivity, ActivityDsc and MaxLength 100 as metadata for whatever code reads it;
    ''' nothing here enforces the length.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityDsc As String
        Get
            ' Design mode returns before the lookup is touched, so a designer shows the literal
            ' placeholder even when no lookup object exists.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            Else
                ' The ?. operator returns Nothing instead of throwing when
                ' ActivityPlan_ActivityPlanLK is Nothing. Callers, including
                ' ActivityPlan_ActivityDsc_Visible, must accept Nothing here.
                Return ActivityPlan_ActivityPlanLK?.ActivityDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityDsc_Label As String
        Get
            ' r starts empty and is passed to UserGetLabelDsc under the full property name. When
            ' that call returns True, r is returned as it stands after the call. Otherwise the
            ' language lookup below overwrites it.
            Dim r As String = ""
            If UserGetLabelDsc("ActivityPlan_ActivityDsc", r) = False Then
                ' The fallback uses the bare column name ActivityDsc as its key and Activity as
                ' the second argument, not the prefixed property name used for the override. Any
                ' other property passing the same key gets the same fallback caption.
                r = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityDsc_Visible As Boolean
        Get
            ' Visibility is decided in two tiers. UserCodeCheckVisibility gets the first say under
            ' the full property name, and a Hide or Show answer from it is final whatever the
            ' ViewMode. The key is a plain string, so renaming the property does not rename the
            ' key.
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Reached only when no explicit rule exists; the view mode then supplies the
                    ' default.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' A VB string compared with "" counts as equal when it is Nothing or
                            ' zero-length. So in Modify mode the field hides both when the
                            ' description is blank and when the lookup is missing. Example: no
                            ' override, ViewMode Modify, lookup Nothing -> value Nothing ->
                            ' comparison True -> returns False.
                            If Me.ActivityPlan_ActivityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' ReadOnly shows the field even when its value is blank, unlike Modify.
                        Case ViewModeEnum.ReadOnly
                            Return True
                        ' Any other view mode also shows the field unconditionally.
                        Case Else
                            Return True
                    End Select
                ' A CheckVisibilityEnum value other than Hide, Show or Notspecified hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same lookup-backed pattern as ActivityPlan_ActivityDsc, with MaxLength 30 in the attribute
    ''' metadata.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityGroupDsc Value)"
            Else
                ' Reads from the same lookup object as the activity and service type fields. All
                ' three go to Nothing together when ActivityPlan_ActivityPlanLK is Nothing.
                Return ActivityPlan_ActivityPlanLK?.ActivityGroupDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Label As String
        Get
            Dim r As String = ""
            ' The override key is ActivityPlan_ActivityGroupDsc. The fallback key is
            ' ActivityGroupDsc, with Activity Group as the second argument.
            If UserGetLabelDsc("ActivityPlan_ActivityGroupDsc", r) = False Then
                r = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Falls back to the view mode only after UserCodeCheckVisibility returned
                    ' Notspecified.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' This reads the value property, which in design mode returns its
                            ' non-empty placeholder. So in design mode the field is shown in
                            ' Modify unless an override hides it.
                            If Me.ActivityPlan_ActivityGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Service type description from the same lookup, with tblServiceType, ServiceTypeDsc and
    ''' MaxLength 100 as attribute metadata.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                ' Nothing when the lookup is missing, which the Modify branch of
                ' ActivityPlan_ServiceTypeDsc_Visible treats as empty.
                Return ActivityPlan_ActivityPlanLK?.ServiceTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Label As String
        Get
            Dim r As String = ""
            ' Label override is tried first; only a False result sends the lookup to
            ' XperiosLanguage under ServiceTypeDsc.
            If UserGetLabelDsc("ActivityPlan_ServiceTypeDsc", r) = False Then
                r = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' Example: lookup present with ServiceTypeDsc "" and ViewMode Modify,
                            ' no override -> hidden. The same data with ViewMode ReadOnly ->
                            ' shown.
                            If Me.ActivityPlan_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Byte, so a missing lookup surfaces as Nothing rather than 0.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory As Byte?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The constant 1 fits in a Byte, so it converts implicitly to Byte? as the
                ' design-time placeholder.
                Return 1
            Else
                ' No fallback is applied, unlike Audition_ServiceType, so Nothing passes straight
                ' to the caller.
                Return ActivityPlan_ActivityPlanLK?.ServiceTypeCategory

            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Label As String
        Get
            Dim r As String = ""
            ' Same two-step caption rule: override by full property name, else the language string
            ' keyed ServiceTypeCategory.
            If UserGetLabelDsc("ActivityPlan_ServiceTypeCategory", r) = False Then
                r = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No emptiness test applies to this non-text field. Once no override exists,
                    ' every view mode shows it, even when the value is Nothing.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            Return True
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Boolean gives three states: True, False and Nothing.
    ''' </summary>
    <VSEditor("tblContact", "DebtorIndividual")>
    Public ReadOnly Property ActivityPlan_DebtorIndividual As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode reports False, not Nothing, so a designer never shows the unknown
                ' state.
                Return False
            Else
                ' Nothing arises here when the lookup is missing, and it stays distinct from False
                ' for callers that check HasValue.
                Return ActivityPlan_ActivityPlanLK?.DebtorIndividual

            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorIndividual_Label As String
        Get
            Dim r As String = ""
            ' Override first, then the language string keyed DebtorIndividual.
            If UserGetLabelDsc("ActivityPlan_DebtorIndividual", r) = False Then
                r = XperiosLanguage.GetLanguageString("DebtorIndividual", "Debtor Individual")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorIndividual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the category, the view mode cannot hide this field. Only
                    ' UserCodeCheckVisibility returning Hide, or a value outside the three handled
                    ' cases, can.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            Return True
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor first name from the activity plan lookup, with tblContact, DebtorFirstName and
    ''' MaxLength 30 as attribute metadata.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                ' Nothing when the lookup is missing; the Modify check below treats that the same
                ' as an empty name.
                Return ActivityPlan_ActivityPlanLK?.DebtorFirstName
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorFirstName_Label As String
        Get
            Dim r As String = ""
            ' The override key keeps the ActivityPlan_ prefix, while the fallback key is
            ' DebtorFirstName.
            If UserGetLabelDsc("ActivityPlan_DebtorFirstName", r) = False Then
                r = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' Example: no override, ViewMode Modify, DebtorFirstName empty ->
                            ' hidden. The same record in ReadOnly -> shown, as a blank field.
                            If Me.ActivityPlan_DebtorFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last name follows the same pattern as the first name, also with MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                ' Read independently of DebtorFirstName, so one name can be present while the
                ' other is Nothing. Each _Visible getter then decides on its own value only.
                Return ActivityPlan_ActivityPlanLK?.DebtorLastName
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLastName_Label As String
        Get
            Dim r As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorLastName", r) = False Then
                r = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' Hidden in Modify only when this field is Nothing or zero-length; the
                            ' first name's state has no effect here.
                            If Me.ActivityPlan_DebtorLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact name, with MaxLength 100 in the attribute metadata.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' Another null-safe read from ActivityPlan_ActivityPlanLK; no trimming is done, so
                ' a value of spaces is not treated as empty by the Modify check.
                Return ActivityPlan_ActivityPlanLK?.DebtorContactName
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorContactName_Label As String
        Get
            Dim r As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorContactName", r) = False Then
                r = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' A string of spaces is not equal to "", so such a value still counts
                            ' as present and stays visible in Modify.
                            If Me.ActivityPlan_DebtorContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First address line, with MaxLength 50 in the attribute metadata.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLine1", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                ' Nothing when the lookup is missing.
                Return ActivityPlan_ActivityPlanLK?.DebtorAddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Label As String
        Get
            Dim r As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorAddressLine1", r) = False Then
                r = XperiosLanguage.GetLanguageString("DebtorAddressLine1", "Debtor Address Line 1")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorAddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            If Me.ActivityPlan_DebtorAddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The property name, the attribute column, both string keys and the lookup member all use the
    ''' spelling DebtorAddressLin2. The string keys do not follow a rename of the property or the
    ''' lookup member.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLin2", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                ' Read from the lookup member DebtorAddressLin2; Nothing when the lookup is
                ' missing.
                Return ActivityPlan_ActivityPlanLK?.DebtorAddressLin2
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Label As String
        Get
            Dim r As String = ""
            ' The override is looked up under ActivityPlan_DebtorAddressLin2, and the fallback
            ' under DebtorAddressLin2 with Debtor Address Lin 2 as its default text.
            If UserGetLabelDsc("ActivityPlan_DebtorAddressLin2", r) = False Then
                r = XperiosLanguage.GetLanguageString("DebtorAddressLin2", "Debtor Address Lin 2")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorAddressLin2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' Hidden in Modify when the second line is Nothing or zero-length,
                            ' independently of the first line.
                            If Me.ActivityPlan_DebtorAddressLin2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town from the activity plan lookup, with MaxLength 50 in the attribute metadata.
    ''' </summary>
    <VSEditor("tblContact", "DebtorTown", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorTown As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                ' Nothing when the lookup is missing.
                Return ActivityPlan_ActivityPlanLK?.DebtorTown
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorTown_Label As String
        Get
            Dim r As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorTown", r) = False Then
                r = XperiosLanguage.GetLanguageString("DebtorTown", "Debtor Town")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorTown_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorTown")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' Same Modify rule: an empty or missing town hides the field unless
                            ' UserCodeCheckVisibility says Show.
                            If Me.ActivityPlan_DebtorTown = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Post code, with MaxLength 10 in the attribute metadata.
    ''' </summary>
    <VSEditor("tblContact", "DebtorPostCode", MaxLength:=10)>
    Public ReadOnly Property ActivityPlan_DebtorPostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                ' Returned exactly as the lookup holds it; no formatting or case change is applied
                ' here.
                Return ActivityPlan_ActivityPlanLK?.DebtorPostCode
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorPostCode_Label As String
        Get
            Dim r As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorPostCode", r) = False Then
                r = XperiosLanguage.GetLanguageString("DebtorPostCode", "Debtor Post Code")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorPostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorPostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' In Modify, an empty post code hides the field unless an explicit
                            ' Show override exists.
                            If Me.ActivityPlan_DebtorPostCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Landline number, with MaxLength 20 in the attribute metadata.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLandLine1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorLandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' Returned as the lookup holds it; nothing here validates the number.
                Return ActivityPlan_ActivityPlanLK?.DebtorLandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Label As String
        Get
            Dim r As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorLandLine1", r) = False Then
                r = XperiosLanguage.GetLanguageString("DebtorLandLine1", "Debtor Land Line 1")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorLandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' Hidden in Modify when empty, so a debtor with only a mobile number
                            ' shows just the mobile field in that mode.
                            If Me.ActivityPlan_DebtorLandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile number, with MaxLength 20 in the attribute metadata.
    ''' </summary>
    <VSEditor("tblContact", "DebtorMobile1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorMobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' Nothing when the lookup is missing.
                Return ActivityPlan_ActivityPlanLK?.DebtorMobile1
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorMobile1_Label As String
        Get
            Dim r As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorMobile1", r) = False Then
                r = XperiosLanguage.GetLanguageString("DebtorMobile1", "Debtor Mobile 1")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorMobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorMobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' Same Modify rule as the landline: Nothing or zero-length hides, any
                            ' other text shows.
                            If Me.ActivityPlan_DebtorMobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email address, with MaxLength 100 in the attribute metadata.
    ''' </summary>
    <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                ' Passed through as stored in the lookup, with no checks on its format.
                Return ActivityPlan_ActivityPlanLK?.DebtorEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorEmail_Label As String
        Get
            Dim r As String = ""
            If UserGetLabelDsc("ActivityPlan_DebtorEmail", r) = False Then
                r = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' Hidden in Modify when Nothing or empty.
                            If Me.ActivityPlan_DebtorEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The venue name is read from the activity plan lookup, like the debtor fields, with
    ''' tblContact, VenueName and MaxLength 100 as attribute metadata.
    ''' </summary>
    <VSEditor("tblContact", "VenueName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_VenueName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' Nothing when the lookup is missing.
                Return ActivityPlan_ActivityPlanLK?.VenueName
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VenueName_Label As String
        Get
            Dim r As String = ""
            If UserGetLabelDsc("ActivityPlan_VenueName", r) = False Then
                r = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_VenueName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' In Modify, the design-time placeholder is non-empty, so the field
                            ' shows in a designer unless an override hides it.
                            If Me.ActivityPlan_VenueName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Audition fields read from Audition_AuditionLK, a separate lookup. They can be empty while
    ''' the ActivityPlan fields are filled, and the other way round.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public ReadOnly Property Audition_AuditionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AuditionDsc Value)"
            Else
                ' Nothing when Audition_AuditionLK is Nothing.
                Return Audition_AuditionLK?.AuditionDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionDsc_Label As String
        Get
            Dim r As String = ""
            ' The override key uses the Audition_ prefix; the fallback key is AuditionDsc with
            ' Audition as its default text.
            If UserGetLabelDsc("Audition_AuditionDsc", r) = False Then
                r = XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property Audition_AuditionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' The Modify rule hides this field when there is no audition lookup,
                            ' since the value is then Nothing and compares equal to "".
                            If Me.Audition_AuditionDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Audition code, with MaxLength 30 in the attribute metadata.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionCode", MaxLength:=30)>
    Public ReadOnly Property Audition_AuditionCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AuditionCode Value)"
            Else
                ' Read from the audition lookup; Nothing when it is missing.
                Return Audition_AuditionLK?.AuditionCode
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionCode_Label As String
        Get
            Dim r As String = ""
            If UserGetLabelDsc("Audition_AuditionCode", r) = False Then
                r = XperiosLanguage.GetLanguageString("AuditionCode", "Audition Code")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property Audition_AuditionCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            ' Example: audition present with code "" in Modify -> hidden; same
                            ' audition in ReadOnly -> shown.
                            If Me.Audition_AuditionCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Not nullable, unlike the Byte? and Boolean? fields, so a missing lookup must map to a
    ''' concrete Guid.
    ''' </summary>
    <VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property Audition_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode parses a fixed Guid string instead of touching the lookup.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ?. yields a Guid? that is Nothing when the lookup is missing. If() unwraps it
                ' and substitutes Guid.Empty, so callers never see Nothing. They also cannot tell
                ' a missing lookup from one that holds that same value.
                Return If(Audition_AuditionLK?.ServiceType, Guid.Empty)

            End If
        End Get
    End Property

    Public ReadOnly Property Audition_ServiceType_Label As String
        Get
            Dim r As String = ""
            If UserGetLabelDsc("Audition_ServiceType", r) = False Then
                ' The fallback key ServiceType differs from ServiceTypeDsc, so this caption and
                ' ActivityPlan_ServiceTypeDsc_Label can differ.
                r = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property Audition_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No emptiness test, even for Guid.Empty, so without an override the field
                    ' shows in every view mode.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Modify
                            Return True
                        Case ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Start date from the audition lookup, not nullable.
    ''' </summary>
    <VSEditor("tblAudition", "StartDate")>
    Public ReadOnly Property Audition_StartDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this text according to the current culture's date rules.
                Return CDate("01-Jan-2000")
            Else
                ' DateTime.MinValue stands in for a missing audition. Audition_StartDate_Formatted
                ' then formats that value as well rather than returning an empty string.
                Return If(Audition_AuditionLK?.StartDate, DateTime.MinValue)

            End If
        End Get
    End Property

    Public ReadOnly Property Audition_StartDate_Formatted As String
        Get
            Dim r As String = ""
            ' UserGetFormattedValue gets the first chance, keyed by the property name, in the same
            ' way the label overrides work. Only a False result reaches the default formatting.
            If UserGetFormattedValue("Audition_StartDate", r) = False Then
                ' The dd-MMM-yy pattern gives a two-digit day, the abbreviated month name and a
                ' two-digit year, joined by hyphens. CurrentUICulture, not CurrentCulture,
                ' supplies the month name, so it follows the UI language.
                r = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Audition_StartDate)
            End If
            Return r

        End Get
    End Property

    Public ReadOnly Property Audition_StartDate_Label As String
        Get
            Dim r As String = ""
            ' Caption override keyed Audition_StartDate, else the language string keyed StartDate
            ' with Start Date as its second argument.
            If UserGetLabelDsc("Audition_StartDate", r) = False Then
                r = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return r

        End Get
    End Property

End Class
