Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel : Inherits PupilActivityViewModel

#Region "Properties"

    ''' <summary>
    ''' Every field below is a read-only view of ProspectusItem_ProspectusItemLK. Each has a
    ''' _Label caption and, where present, a _Visible flag, and user hooks can override both.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AgeFrom")>
    Public ReadOnly Property ProspectusItem_AgeFrom As Byte
        Get
            ' Design mode returns a sample value before the lookup is read, so the designer
            ' never touches ProspectusItem_ProspectusItemLK.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup is read once into a local, so the null check and the read use the
            ' same instance.
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            ' For a Byte, Return Nothing gives 0, so a missing lookup reads as age 0. The age
            ' fields have no read-only hiding rule, so that 0 is shown rather than hidden.
            If objLK Is Nothing Then Return Nothing
            Return objLK.AgeFrom
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AgeFrom_Label As String
        Get
            Dim strRet As String = ""
            ' A True result from the user hook makes strRet the caption. Otherwise the caption
            ' comes from XperiosLanguage under the key "AgeFrom".
            If UserGetLabelDsc("ProspectusItem_AgeFrom", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_AgeFrom")
                ' Null from the user hook always hides the field and True always shows it.
                ' Default passes the decision to the view-mode rules below.
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    ' Only Case Else exists here, so under Default this field shows in every
                    ' view mode, whatever its value.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only when the hook returns something other than Null, True or Default,
            ' so any other result hides the field.
            Return False
        End Get
    End Property

    <VSEditor("tblProspectusItem", "AgeTo")>
    Public ReadOnly Property ProspectusItem_AgeTo As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            ' Byte default 0 is returned when no lookup is loaded, and it is displayed as age
            ' 0.
            If objLK Is Nothing Then Return Nothing
            Return objLK.AgeTo
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AgeTo_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_AgeTo", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AgeTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_AgeTo")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblProspectusItem", "Frequency")>
    Public ReadOnly Property ProspectusItem_Frequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            ' A missing lookup gives 0, which the formatted text turns into "None".
            If objLK Is Nothing Then Return Nothing
            Return objLK.Frequency
        End Get
    End Property

    ''' <summary>
    ''' Returns a display text for the frequency code instead of the raw Byte; the user hook is
    ''' consulted first.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Frequency_Formatted As String
        Get
            Dim strRet As String = ""
            ' When the user hook returns True, strRet is returned as it stands and the fixed
            ' captions below are skipped. The captions are used only when the hook returns
            ' False.
            If UserGetFormattedValue("ProspectusItem_Frequency", strRet) = False Then
                ' A missing lookup makes ProspectusItem_Frequency 0, so this shows "None" both
                ' for an item set to none and when no item is loaded. Design mode also returns
                ' 0, so the designer shows "None".
                Select Case ProspectusItem_Frequency
                    Case 0 : Return "None"
                    Case 1 : Return "Daily"
                    Case 2 : Return "Termly"
                    Case 3 : Return "Continuous"
                    ' Any stored value above 3 has no caption here and formats as an empty
                    ' string.
                    Case Else : Return ""
                End Select
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Frequency_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_Frequency", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Frequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Frequency")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each frequency option has its own hook key, formed by adding the option name to the
    ''' field key.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Frequency_None_Visible As Boolean
        Get
            ' The per-option flags do not look at ViewMode or at the current frequency, so
            ' only the user hook can hide an option. Default shows it.
            Select Case UserCodeCheckVisibility("ProspectusItem_Frequency_None")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Frequency_Daily_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Frequency_Daily")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Frequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Frequency_Termly")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Frequency_Continuous_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Frequency_Continuous")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default : Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblProspectusItem", "MinimumFrequencyUnit")>
    Public ReadOnly Property ProspectusItem_MinimumFrequencyUnit As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            ' Nothing on an Integer is 0, which the read-only rule below treats the same as a
            ' stored zero.
            If objLK Is Nothing Then Return Nothing
            Return objLK.MinimumFrequencyUnit
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_MinimumFrequencyUnit_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_MinimumFrequencyUnit", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("MinimumFrequencyUnit", "Minimum Frequency Unit")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_MinimumFrequencyUnit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_MinimumFrequencyUnit")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        ' Return Nothing in a Boolean getter gives False, so a zero minimum is
                        ' hidden in read-only view. A missing lookup also reads as 0 here, so
                        ' it is hidden the same way and the two cases look alike.
                        Case ViewModeEnum.ReadOnly : If ProspectusItem_MinimumFrequencyUnit = 0 Then Return Nothing Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblProspectusItem", "MaximumFrequencyUnit")>
    Public ReadOnly Property ProspectusItem_MaximumFrequencyUnit As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If objLK Is Nothing Then Return Nothing
            Return objLK.MaximumFrequencyUnit
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_MaximumFrequencyUnit_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_MaximumFrequencyUnit", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("MaximumFrequencyUnit", "Maximum Frequency Unit")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_MaximumFrequencyUnit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_MaximumFrequencyUnit")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        ' As with the minimum, Nothing here is False, so a zero or missing
                        ' maximum is hidden in read-only view; any other value is shown.
                        Case ViewModeEnum.ReadOnly : If ProspectusItem_MaximumFrequencyUnit = 0 Then Return Nothing Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblProspectusItem", "ActivityPlan")>
    Public ReadOnly Property ProspectusItem_ActivityPlan As Guid?
        Get
            ' The designer gets a non-null value, so the field stays visible there in every
            ' view mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            ' Unlike the other getters, Nothing here is a real null, because the property type
            ' is Guid? rather than Guid.
            If objLK Is Nothing Then Return Nothing
            Return objLK.ActivityPlan
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ActivityPlan_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_ActivityPlan", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ActivityPlan")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        ' ActivityPlan is Guid?, so Nothing means either no lookup or no plan
                        ' set. Read-only view hides the field in both cases.
                        Case ViewModeEnum.ReadOnly : If ProspectusItem_ActivityPlan Is Nothing Then Return Nothing Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblProspectusItem", "Archive")>
    Public ReadOnly Property ProspectusItem_Archive As Boolean
        Get
            ' Nothing on a Boolean is False, so both the designer and a missing lookup show
            ' the item as not archived.
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If objLK Is Nothing Then Return Nothing
            Return objLK.Archive
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Archive_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_Archive", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Archive")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength is declared for the editor. This getter returns the lookup text as it is and
    ''' never truncates it.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ProspectusItem_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            ' This is a real null for a String. The visibility check below compares it with ""
            ' and treats it as empty.
            If objLK Is Nothing Then Return Nothing
            Return objLK.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ServiceTypeDsc_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_ServiceTypeDsc", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ServiceTypeDsc")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        ' Nothing and "" compare equal in VB, so a missing lookup and an empty
                        ' service type both hide the field in read-only view.
                        Case ViewModeEnum.ReadOnly : If ProspectusItem_ServiceTypeDsc = "" Then Return Nothing Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ProspectusItem_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If objLK Is Nothing Then Return Nothing
            Return objLK.ServiceTypeCategory
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ServiceTypeCategory_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_ServiceTypeCategory", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ServiceTypeCategory")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblProspectusItemLanguage", "ProspectusItemLanguage")>
    Public ReadOnly Property ProspectusItem_ProspectusItemLanguage As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            ' Guid is not nullable, so Nothing gives the default Guid rather than null. This
            ' field has no read-only hiding rule, so that value is still shown.
            If objLK Is Nothing Then Return Nothing
            Return objLK.ProspectusItemLanguage
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ProspectusItemLanguage_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_ProspectusItemLanguage", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("ProspectusItemLanguage", "Prospectus Item Language")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ProspectusItemLanguage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_ProspectusItemLanguage")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblProspectusItemLanguage", "Language")>
    Public ReadOnly Property ProspectusItem_Language As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If objLK Is Nothing Then Return Nothing
            ' A missing lookup gives the default Guid, and the field is still shown.
            Return objLK.Language
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Language_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_Language", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("Language", "Language")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Language_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Language")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 200 belongs to the editor attribute. The getter passes the title through
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=200)>
    Public ReadOnly Property ProspectusItem_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If objLK Is Nothing Then Return Nothing
            Return objLK.Title
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Title_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_Title", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_Title")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        ' VB treats Nothing = "" as True, so a title that is null because no
                        ' lookup is loaded hides the field in read-only view, just like an
                        ' empty title.
                        Case ViewModeEnum.ReadOnly : If ProspectusItem_Title = "" Then Return Nothing Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The 4000 limit is declared for the editor only. The getter does not enforce it.
    ''' </summary>
    <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)>
    Public ReadOnly Property ProspectusItem_DescriptionDetail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DescriptionDetail Value)"
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If objLK Is Nothing Then Return Nothing
            Return objLK.DescriptionDetail
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_DescriptionDetail_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_DescriptionDetail", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_DescriptionDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_DescriptionDetail")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        ' A null or empty description hides the field in read-only view. Any
                        ' other text shows it, including whitespace.
                        Case ViewModeEnum.ReadOnly : If ProspectusItem_DescriptionDetail = "" Then Return Nothing Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ProspectusItem_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If objLK Is Nothing Then Return Nothing
            Return objLK.FirstName
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_FirstName_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_FirstName", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_FirstName")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        ' A null first name from a missing lookup counts as empty, so the
                        ' field is hidden in read-only view.
                        Case ViewModeEnum.ReadOnly : If ProspectusItem_FirstName = "" Then Return Nothing Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ProspectusItem_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If objLK Is Nothing Then Return Nothing
            Return objLK.LastName
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_LastName_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_LastName", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_LastName")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        ' The last name follows the same rule: null or empty hides the field
                        ' in read-only view.
                        Case ViewModeEnum.ReadOnly : If ProspectusItem_LastName = "" Then Return Nothing Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTortenixForm", "AdditionalInfoFormDsc", MaxLength:=100)>
    Public ReadOnly Property ProspectusItem_AdditionalInfoFormDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TortenixFormDsc Value)"
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If objLK Is Nothing Then Return Nothing
            Return objLK.AdditionalInfoFormDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AdditionalInfoFormDsc_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_AdditionalInfoFormDsc", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("AdditionalInfoFormDsc", "Additional Info Form")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_AdditionalInfoFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem_AdditionalInfoFormDsc")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        ' Null or empty form text hides the field in read-only view. Editable
                        ' views always show it.
                        Case ViewModeEnum.ReadOnly : If ProspectusItem_AdditionalInfoFormDsc = "" Then Return Nothing Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTortenixForm", "HireInfoFormDsc", MaxLength:=100)>
    Public ReadOnly Property ProspectusItem_HireInfoFormDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TortenixFormDsc Value)"
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If objLK Is Nothing Then Return Nothing
            Return objLK.HireInfoFormDsc
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_HireInfoFormDsc_Label As String
        Get
            Dim strRet As String = ""
            If UserGetLabelDsc("ProspectusItem_HireInfoFormDsc", strRet) = False Then
                strRet = XperiosLanguage.GetLanguageString("HireInfoFormDsc", "Hire Info Form")
            End If
            Return strRet
        End Get
    End Property

#End Region

End Class
