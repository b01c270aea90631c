' Exposes fields from the activity plan lookup as read-only properties on the tuition billing view
' model, with a value getter, a label getter and a visibility getter for each field. Value getters
' read the object returned by ActivityPlan_ActivityPlanLK and pass Nothing through when no lookup
' is loaded. When Bootstrapper.isDesignMode is set, they return fixed placeholders instead. Label
' getters first offer the field name to UserGetLabelDsc, and fall back to
' EnsembleViewModel.GetTextString with a key and default caption only when that call returns
' False. Visibility getters let UserCodeCheckVisibility force Hide or Show; under UseDefault, most
' text fields are hidden in Desktop_ReadOnly when empty, while the category and individual flags
' stay visible. No getter keeps state, so every read recomputes from the lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class TuitionBillingViewModel
    Inherits ListModifyItemBaseViewModel

#Region "ActivityPlan_ActivityGroupDsc"
    ''' <summary>
    ''' Decides whether the activity group description is shown. The per-field override is consulted
    ''' first, and the view mode matters only when it answers UseDefault. In that case,
    ''' Desktop_ReadOnly hides the field when the description is empty, so a read-only screen does
    ''' not show a caption beside a blank value.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityGroupDsc_Visible() As Boolean
        Get

            ' The field name is passed as a plain string literal, so the compiler does not tie it
            ' to the property. Renaming the property means updating this literal by hand, and the
            ' same holds for every matching call below.
            Select Case Me.UserCodeCheckVisibility("ActivityPlan_ActivityGroupDsc")

                ' Hide from the override wins over every view mode and over the value itself.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                ' Show forces the field on even when its value is empty in read-only mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                ' UseDefault hands the decision to the built-in rule below, which depends on
                ' ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' VB string equality treats Nothing as equal to an empty string, so
                            ' this test covers both a blank description and a missing one.
                            ' Example: with no lookup loaded the value is Nothing, Nothing = "" is
                            ' True, and the getter returns False.
                            If ActivityPlan_ActivityGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Every mode other than Desktop_ReadOnly shows the field, so an empty
                        ' description is hidden only in the read-only desktop mode.
                        Case Else
                            Return True
                    End Select

            End Select

            ' Every path inside the UseDefault branch returns, so this line is reached only when
            ' the override gives a value other than Hide, Show or UseDefault. Such values hide the
            ' field.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_ServiceTypeDsc"
    ''' <summary>
    ''' The attribute pairs this property with the ServiceTypeDsc column of tblServiceType and a
    ''' 100-character limit. The property itself has no setter and only mirrors the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc() As String
        Get

            ' In design mode there is no lookup data, so a fixed placeholder is returned. Because
            ' it is non-empty, the read-only visibility rule also shows the field in the designer.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If

            ' The lookup is read once into a local, so the null test and the member access act on
            ' the same object even if a second read of the property would return a different
            ' instance.
            Dim lk = ActivityPlan_ActivityPlanLK

            ' With no lookup the result is Nothing rather than an empty string. The visibility
            ' getter still treats it as empty, because VB compares Nothing equal to "".
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.ServiceTypeDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds the caption for the service type description.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Label() As String
        Get
            ' Starts as an empty string so a defined value is passed into the override call.
            Dim LabelDesc As String = ""
            ' The override is tried first. When it returns True, LabelDesc is returned as it
            ' stands after the call, even if it is still empty.
            If Not Me.UserGetLabelDsc("ActivityPlan_ServiceTypeDsc", LabelDesc) Then
                ' The fallback key is ServiceTypeDsc without the ActivityPlan_ prefix used for the
                ' override name, and "Service Type" is the default caption.
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("ServiceTypeDsc", "Service Type")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Same three-way rule as the other text fields: the override decides first, then an empty
    ''' service type description is hidden only in Desktop_ReadOnly.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeDsc_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_ServiceTypeDsc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' Calling the value getter here reads the lookup again. A missing
                            ' lookup yields Nothing, which equals "" and hides the field.
                            If ActivityPlan_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for override results outside the three handled values.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_ServiceTypeCategory"
    ''' <summary>
    ''' Exposes the service type category as a nullable Byte, so a missing lookup gives no value
    ''' instead of a number. The attribute has no MaxLength because the value is not text.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory() As Byte?
        Get
            ' The design-time sample is the Integer literal 1, converted into the Byte? return
            ' type.
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            End If

            ' Read once into a local, as in the other value getters, so the check and the read use
            ' the same object.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                ' Nothing leaves the Byte? without a value rather than setting it to zero.
                Return Nothing
            Else
                Return lk.ServiceTypeCategory
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the category, taken from the override when it returns True and otherwise from
    ''' the text store.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_ServiceTypeCategory", LabelDesc) Then
                ' Fallback key ServiceTypeCategory, with "Service Type Category" as the default
                ' caption.
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("ServiceTypeCategory", "Service Type Category")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Unlike the text fields, the default rule never hides the category.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceTypeCategory_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_ServiceTypeCategory")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        ' Both branches return True, so under UseDefault the category is shown in
                        ' every view mode, even when the lookup is missing and the value is
                        ' Nothing. Only an override of Hide, or an override value outside the
                        ' three handled ones, turns it off.
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly

                            Return True
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only when the override returns a value other than Hide, Show or UseDefault.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_DebtorIndividual"
    ''' <summary>
    ''' Exposes the debtor individual flag as a nullable Boolean, so three states reach the view:
    ''' True, False, and no value when the lookup is missing.
    ''' </summary>
    <VSEditor("tblContact", "DebtorIndividual")>
    Public ReadOnly Property ActivityPlan_DebtorIndividual() As Boolean?
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' The Integer literal 0 converts to False, so the designer shows a definite False
                ' rather than an empty value.
                Return 0
            End If

            ' Same single read of the lookup as the other getters, so the null check and the flag
            ' read share one object.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.DebtorIndividual
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the flag. The override is tried first, then the DebtorIndividual key with
    ''' "Debtor Individual" as the default.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorIndividual_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_DebtorIndividual", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("DebtorIndividual", "Debtor Individual")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the flag, which has no empty-value rule.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorIndividual_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_DebtorIndividual")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    ' As with the category, both branches return True. A flag with no value is
                    ' still shown under UseDefault in read-only mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly

                            Return True
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for override values outside the three handled cases.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_DebtorFirstName"
    ''' <summary>
    ''' Debtor first name from the lookup, limited to 30 characters by the attribute on
    ''' tblContact.DebtorFirstName.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorFirstName() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' This placeholder has the same wording as the pupil first name placeholder, so in
                ' the designer the two fields show identical text.
                Return "(FirstName Value)"
            End If

            ' Read once so the null test and the member read see the same lookup object.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.DebtorFirstName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the debtor first name.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorFirstName_Label() As String
        Get
            Dim LabelDesc As String = ""
            ' If the override returns True, its text is kept; otherwise the DebtorFirstName key is
            ' used with "Debtor First Name" as the default.
            If Not Me.UserGetLabelDsc("ActivityPlan_DebtorFirstName", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("DebtorFirstName", "Debtor First Name")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the debtor first name under the shared override-then-default rule.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorFirstName_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_DebtorFirstName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' Hidden in Desktop_ReadOnly when the name is blank or no lookup is
                            ' loaded, since both compare equal to "" here. Example: lookup present
                            ' with an empty first name gives "", the test is True, and the field
                            ' is hidden.
                            If ActivityPlan_DebtorFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only when the override returns a value outside Hide, Show and UseDefault.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_DebtorLastName"
    ''' <summary>
    ''' Debtor last name, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_DebtorLastName() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' Non-empty placeholder, so the field stays visible in the designer under the
                ' read-only rule.
                Return "(LastName Value)"
            End If

            Dim lk = ActivityPlan_ActivityPlanLK

            ' No lookup gives Nothing, which the visibility getter treats as empty.
            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.DebtorLastName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the debtor last name, from the override or from the DebtorLastName key with
    ''' "Debtor Last Name" as the default.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorLastName_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_DebtorLastName", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("DebtorLastName", "Debtor Last Name")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the debtor last name, following the same order as the other text fields.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorLastName_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_DebtorLastName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' An empty or missing last name hides the field only in read-only
                            ' desktop mode; other modes fall to the Case Else and show it.
                            If ActivityPlan_DebtorLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for override values outside the three handled cases.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_DebtorContactName"
    ''' <summary>
    ''' Debtor contact name, with a 100-character limit on tblContact.DebtorContactName.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorContactName() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            End If

            ' Single read of the lookup into a local, as in every value getter here.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.DebtorContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the contact name. The override wins when it returns True; otherwise the
    ''' DebtorContactName key is used with "Debtor Contact Name" as the default.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorContactName_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_DebtorContactName", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("DebtorContactName", "Debtor Contact Name")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the contact name under the shared rule.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorContactName_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_DebtorContactName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' Nothing and "" both hide the field in Desktop_ReadOnly, so no
                            ' separate null test is needed.
                            If ActivityPlan_DebtorContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for unhandled override values.
            Return False

        End Get
    End Property
#End Region
#Region "ActivityPlan_DebtorAddressLine1"
    ''' <summary>
    ''' First address line of the debtor, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLine1", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            End If

            ' The lookup is read once, and the value passes through unchanged when present.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.DebtorAddressLine1
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_DebtorAddressLine1", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("DebtorAddressLine1", "Debtor Address Line 1")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the first address line.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_DebtorAddressLine1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' Blank or missing address lines are hidden only in read-only desktop
                            ' mode.
                            If ActivityPlan_DebtorAddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for override values outside Hide, Show and UseDefault.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_DebtorAddressLin2"
    ''' <summary>
    ''' Second address line of the debtor. The spelling DebtorAddressLin2 appears in the attribute,
    ''' the lookup member, the override name and the text key, so a rename has to touch all of them
    ''' together.
    ''' </summary>
    <VSEditor("tblContact", "DebtorAddressLin2", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            End If

            ' Same single read of the lookup as the other getters.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.DebtorAddressLin2
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the second address line, using the DebtorAddressLin2 key and "Debtor Address Lin
    ''' 2" as the default text.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_DebtorAddressLin2", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("DebtorAddressLin2", "Debtor Address Lin 2")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the second address line.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_DebtorAddressLin2")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' An empty second line is common for short addresses, and in
                            ' Desktop_ReadOnly it hides the field instead of showing a blank row.
                            If ActivityPlan_DebtorAddressLin2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for unhandled override values.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_DebtorTown"
    ''' <summary>
    ''' Debtor town, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "DebtorTown", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorTown() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            End If

            ' Read once so the check and the member access agree.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.DebtorTown
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the town, with "Debtor Town" as the default under the DebtorTown key.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorTown_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_DebtorTown", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("DebtorTown", "Debtor Town")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the town under the shared rule.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorTown_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_DebtorTown")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' Hidden in read-only desktop mode when empty or when no lookup is
                            ' loaded.
                            If ActivityPlan_DebtorTown = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for override values outside the three handled ones.
            Return False

        End Get
    End Property
#End Region
#Region "ActivityPlan_DebtorPostCode"
    ''' <summary>
    ''' Debtor post code, with a 10-character limit, the shortest text limit among the fields here.
    ''' </summary>
    <VSEditor("tblContact", "DebtorPostCode", MaxLength:=10)>
    Public ReadOnly Property ActivityPlan_DebtorPostCode() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            End If

            ' Single read of the lookup, as elsewhere.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.DebtorPostCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the post code, from the override or from the DebtorPostCode key with "Debtor
    ''' Post Code" as the default.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorPostCode_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_DebtorPostCode", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("DebtorPostCode", "Debtor Post Code")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the post code.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorPostCode_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_DebtorPostCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' Empty or missing post codes are hidden only in Desktop_ReadOnly.
                            If ActivityPlan_DebtorPostCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for unhandled override values.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_DebtorLandLine1"
    ''' <summary>
    ''' Debtor land line number, limited to 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLandLine1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorLandLine1() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(LandLine1 Value)"
            End If

            ' Read once into a local before the null test.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.DebtorLandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_DebtorLandLine1", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("DebtorLandLine1", "Debtor Land Line 1")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the land line under the shared rule.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_DebtorLandLine1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' A blank or missing number hides the field only in read-only desktop
                            ' mode.
                            If ActivityPlan_DebtorLandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for override values outside Hide, Show and UseDefault.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_DebtorMobile1"
    ''' <summary>
    ''' Debtor mobile number, limited to 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "DebtorMobile1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorMobile1() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            End If

            ' Same single lookup read as the other value getters.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.DebtorMobile1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the mobile number, from the override or from the DebtorMobile1 key with "Debtor
    ''' Mobile 1" as the default.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorMobile1_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_DebtorMobile1", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("DebtorMobile1", "Debtor Mobile 1")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the debtor mobile number.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorMobile1_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_DebtorMobile1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' Hidden in Desktop_ReadOnly when empty or when no lookup is loaded.
                            If ActivityPlan_DebtorMobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for unhandled override values.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_DebtorEmail"
    ''' <summary>
    ''' Debtor email, limited to 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorEmail() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            End If

            ' Read once before the null test, so both steps see one object.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.DebtorEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the debtor email, with "Debtor Email" as the default under the DebtorEmail key.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorEmail_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_DebtorEmail", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("DebtorEmail", "Debtor Email")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the debtor email.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorEmail_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_DebtorEmail")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' An empty or missing email is hidden only in read-only desktop mode.
                            If ActivityPlan_DebtorEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for override values outside the three handled ones.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_PupilFirstName"
    ''' <summary>
    ''' Pupil fields come from the same lookup object and the same tblContact table as the debtor
    ''' fields; this one is the pupil first name, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_PupilFirstName() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                ' Same placeholder text as the debtor first name, so the designer does not tell
                ' the two apart by value.
                Return "(FirstName Value)"
            End If

            ' Single read of the lookup, as in the debtor getters.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.PupilFirstName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the pupil first name, with "Pupil First Name" as the default under the
    ''' PupilFirstName key.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_PupilFirstName_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_PupilFirstName", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("PupilFirstName", "Pupil First Name")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the pupil first name under the shared rule.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_PupilFirstName_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_PupilFirstName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' Hidden in Desktop_ReadOnly when the pupil first name is empty or the
                            ' lookup is missing.
                            If ActivityPlan_PupilFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for unhandled override values.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_PupilLastName"
    ''' <summary>
    ''' Pupil last name, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "PupilLastName", MaxLength:=30)>
    Public ReadOnly Property ActivityPlan_PupilLastName() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            End If

            ' Read once into a local before the null test.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.PupilLastName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the pupil last name, from the override or from the PupilLastName key with "Pupil
    ''' Last Name" as the default.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_PupilLastName_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_PupilLastName", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("PupilLastName", "Pupil Last Name")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the pupil last name.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_PupilLastName_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_PupilLastName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' Blank or missing values hide the field only in read-only desktop
                            ' mode.
                            If ActivityPlan_PupilLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for override values outside Hide, Show and UseDefault.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_PupilEmail"
    ''' <summary>
    ''' Pupil email, limited to 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "PupilEmail", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_PupilEmail() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            End If

            ' Same single lookup read as the other getters.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.PupilEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the pupil email, with "Pupil Email" as the default under the PupilEmail key.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_PupilEmail_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_PupilEmail", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("PupilEmail", "Pupil Email")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the pupil email.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_PupilEmail_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_PupilEmail")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' Hidden in Desktop_ReadOnly when empty or when no lookup is loaded.
                            If ActivityPlan_PupilEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for unhandled override values.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_PupilMobile1"
    ''' <summary>
    ''' Pupil mobile number, limited to 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "PupilMobile1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_PupilMobile1() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            End If

            ' Read once so the null test and the member read agree.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.PupilMobile1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the pupil mobile number, from the override or from the PupilMobile1 key with
    ''' "Pupil Mobile 1" as the default.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_PupilMobile1_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_PupilMobile1", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("PupilMobile1", "Pupil Mobile 1")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the pupil mobile number.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_PupilMobile1_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_PupilMobile1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' A blank or missing mobile number hides the field only in read-only
                            ' desktop mode.
                            If ActivityPlan_PupilMobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only for override values outside the three handled ones.
            Return False

        End Get
    End Property
#End Region


#Region "ActivityPlan_PupilLandLine1"
    ''' <summary>
    ''' Pupil land line number, limited to 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "PupilLandLine1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_PupilLandLine1() As String
        Get

            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(LandLine1 Value)"
            End If

            ' Same single lookup read as the other getters.
            Dim lk = ActivityPlan_ActivityPlanLK

            If lk Is Nothing Then
                Return Nothing
            Else
                Return lk.PupilLandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_PupilLandLine1_Label() As String
        Get
            Dim LabelDesc As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan_PupilLandLine1", LabelDesc) Then
                LabelDesc = ViewModels.EnsembleViewModel.GetTextString("PupilLandLine1", "Pupil Land Line 1")
            End If
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the pupil land line under the shared override-then-default rule.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_PupilLandLine1_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("ActivityPlan_PupilLandLine1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Desktop_ReadOnly
                            ' Example: with ViewMode Desktop_ReadOnly, UseDefault from the
                            ' override and an empty land line, the test is True and the field is
                            ' hidden. In any other mode it stays shown.
                            If ActivityPlan_PupilLandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only when the override returns a value other than Hide, Show or UseDefault,
            ' which hides the field.
            Return False

        End Get
    End Property
#End Region

End Class
