' Adds read-only display properties to DLAdjustmentViewModel that surface fields of three related
' lookup objects: ServiceType_ServiceTypeLK, Subsidy_SubsidyLK and CreatedBy_UserLK. Most fields
' come as a group of getters sharing one key: a value getter, a _Label getter, a _Visible getter
' and, for a few, a _Formatted getter. Value getters return a fixed sample in design mode and
' Nothing or the type's default when the lookup is absent. Label, format and visibility getters
' first ask UserGetLabelDsc, UserGetFormattedValue or UserCodeCheckVisibility, keyed by the full
' property name, and fall back to built-in rules only when those give no answer. Nothing is stored
' here: each getter recomputes from the lookups, ViewMode and those calls on every read, so the
' getters can be read in any order.
Imports Tortenix.Xperios.Core


Public Partial Class DLAdjustmentViewModel

#Region "Untypeed properties"
#End Region

#Region "Call for data"

#Region "Model Links"

#End Region

#Region "Collection Links"

#End Region

#Region "Property overrides"
    ''' <summary>
    ''' Reads a flag from ServiceType_ServiceTypeLK. Both guards return False, so a designer preview
    ''' and a record with no service type loaded both show the flag as off instead of failing on a
    ''' null lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            ' The design-mode test runs before the lookup is touched, so designer previews get a
            ' fixed sample without ServiceType_ServiceTypeLK being evaluated at all.
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            ' This getter keeps no copy, so a change to the lookup is seen on the next read.
            Return ServiceType_ServiceTypeLK.SendServiceRequestAndChangeEmail
        End Get
    End Property

    ''' <summary>
    ''' Label text is chosen in two tiers: first an override keyed by the full property name, then
    ''' the shared language string keyed by the bare column name, with an English default. Two
    ''' properties that share a column name but differ in prefix can therefore get different
    ''' overrides while sharing one translated default.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            ' Set before being handed to UserGetLabelDsc, which may fill it. Its content is
            ' returned as is only when that call returns True; otherwise it is replaced by the
            ' language lookup.
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return lblDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility resolves in this order: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, Notspecified falls back to the view-mode rule, and any other enum value hides
    ''' the field. For this flag no view mode adds a condition, so Notspecified ends in True.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a NotSet branch could add a condition here. The empty FullInspect,
                    ' FullEdit and Else cases fall through to the Return True below.
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                ' Reached only for an enum value other than Hide, Show or Notspecified; the field
                ' is hidden then.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Same guard order as the other service-type flags: design mode first, then a missing lookup,
    ''' with both giving False.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.AllowRequestWithdrawal
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return lblDsc
        End Get
    End Property

    ''' <summary>
    ''' Because the value is a non-nullable Boolean, there is no empty state to hide on, and the
    ''' view-mode block adds no condition for it.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' A missing lookup and a stored False read the same here, so callers cannot tell an unloaded
    ''' service type from one with the flag off.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ServiceType_ServiceTypeLK Is Nothing Then Return False
            Return ServiceType_ServiceTypeLK.SLABased
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_SLABased", lblDsc) Then
                ' The default text equals the key, so when no translation exists the label reads
                ' exactly as the column name.
                lblDsc = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Nullable Guid. A missing lookup yields a Guid? with no value, and ServiceType_Area_Visible
    ''' relies on that to hide the field in NotSet mode. The design-mode branch instead returns a
    ''' parsed fixed Guid, so previews have a value to render.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.Area
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_Area", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                            ' In NotSet mode an area without a value hides the field. For example,
                            ' a record whose ServiceType_ServiceTypeLK is Nothing gives HasValue
                            ' False, and the getter returns False. FullInspect and FullEdit still
                            ' show it when empty.
                            If Not ServiceType_Area.HasValue Then Return False
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Nullable date that is Nothing when the lookup is missing; both the formatted text and the
    ''' NotSet visibility rule treat that as empty. Design mode returns a fixed date parsed by
    ''' CDate, so previews have something to format.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.InvoiceFrom
        End Get
    End Property

    ''' <summary>
    ''' A user formatter gets the first say. Otherwise an empty date becomes an empty string, and
    ''' any other date is rendered with the dd-MMM-yy pattern: a two-digit day, the culture's
    ''' abbreviated month name and a two-digit year, joined by hyphens.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim str As String = ""
            ' When the override returns True its string is used as is, skipping both the null test
            ' and the date pattern below.
            If UserGetFormattedValue("ServiceType_InvoiceFrom", str) Then Return str
            ' Passing the Nullable to String.Format boxes it as its underlying DateTime, so the
            ' date pattern applies. CurrentUICulture, not CurrentCulture, decides the month names,
            ' so they follow the interface language.
            Return If(ServiceType_InvoiceFrom Is Nothing, "", String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ServiceType_InvoiceFrom))
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_InvoiceFrom", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                            ' Same HasValue rule as the area field: an unset invoice date hides
                            ' the field only when no view mode is set.
                            If Not ServiceType_InvoiceFrom.HasValue Then Return False
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Language key "Archive" is shared with Subsidy_Archive_Label, so both get the same translated
    ''' default while their override keys differ.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType_Archive", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lblDsc
        End Get
    End Property

    ''' <summary>
    ''' No field value is consulted here, so without a user rule it shows in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Returns Nothing rather than an empty string when Subsidy_SubsidyLK is missing. VB's = treats
    ''' Nothing and "" as equal, and the NotSet visibility test below depends on that.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.SubsidyDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyDsc_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyDsc", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                            ' Because VB string equality treats Nothing as "", this hides the
                            ' description both when it is blank and when Subsidy_SubsidyLK is
                            ' missing.
                            If Subsidy_SubsidyDsc = "" Then Return False
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Same shape as the short description. Design mode returns a bracketed sample, so layouts can
    ''' be checked without data.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyFullDsc Value)"
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.SubsidyFullDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyFullDsc", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                            ' As with the short description, a blank or absent full description
                            ' hides the field in NotSet mode only.
                            If Subsidy_SubsidyFullDsc = "" Then Return False
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Non-nullable Guid, so Return Nothing here produces the type's default rather than an absent
    ''' value. There is no empty state, and the visibility rule has no NotSet condition for it.
    ''' </summary>
    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.SchoolID
        End Get
    End Property

    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_SchoolID", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Stores a one-character code. Design mode returns "P", a code Subsidy_SubsidyType_Formatted
    ''' maps to text, so previews show a real description.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "P"
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.SubsidyType
        End Get
    End Property

    ''' <summary>
    ''' Maps the code to display text: "P" gives "Percentage Subsidy", "V" gives "Value Subsidy",
    ''' and Nothing or any other code gives an empty string. These texts are literals and do not
    ''' pass through XperiosLanguage the way the labels do.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue("Subsidy_SubsidyType", str) Then Return str
            If Subsidy_SubsidyType Is Nothing Then Return ""
            Select Case Subsidy_SubsidyType
                Case "P"
                    Return "Percentage Subsidy"
                Case "V"
                    Return "Value Subsidy"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyType", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                            ' Hides in NotSet mode when the code is blank or the lookup is
                            ' missing, again because VB treats Nothing as "".
                            If Subsidy_SubsidyType = "" Then Return False
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Controls one option of the subsidy type under its own key. Unlike the field-level checks
    ''' there is no view-mode rule, so only an explicit Hide, or an enum value outside the three
    ''' handled, hides it.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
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
    ''' Same rule as the percentage option under a separate key, so each option can be hidden
    ''' independently of the other.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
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
    ''' Single value. With no lookup, Return Nothing gives 0, which the NotSet rule below treats as
    ''' empty. Design mode returns 1, so previews show a nonzero sample.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.SubsidyValue
        End Get
    End Property

    ''' <summary>
    ''' Plain "{0}" formatting uses the current culture, so the decimal separator follows it: 12.5
    ''' renders as "12.5" or "12,5". A missing lookup formats as "0", not as an empty string,
    ''' because the value getter returns 0 then.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue("Subsidy_SubsidyValue", str) Then Return str
            Return String.Format("{0}", Subsidy_SubsidyValue)
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyValue", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                            ' A zero value, which also results from a missing lookup, hides the
                            ' field when no view mode is set. A value of 0.5 still shows, since
                            ' only exact zero is tested.
                            If Subsidy_SubsidyValue = 0 Then Return False
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Return Nothing in a Boolean getter yields False, so a missing lookup reads as the flag being
    ''' off, the same as the design-mode branch.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.SubsidyCoversOutOfSchoolActivity
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.SubsidyCoversTuition
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyCoversTuition", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
            End If
            Return lblDsc
        End Get
    End Property

    ''' <summary>
    ''' The visibility rule has no NotSet condition for this flag, so a False value, including one
    ''' caused by a missing lookup, is still shown.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Read in the same guarded way as the other two coverage flags, and independently of them.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.SubsidyCoversHire
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyCoversHire", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Byte year bound: a missing lookup yields 0 and design mode yields 1. Because the visibility
    ''' rule has no NotSet condition, a 0 is still shown, unlike Subsidy_SubsidyValue, which hides
    ''' on 0.
    ''' </summary>
    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.FromSchoolYear
        End Get
    End Property

    Public ReadOnly Property Subsidy_FromSchoolYear_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_FromSchoolYear", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Upper year bound, read the same way as Subsidy_FromSchoolYear, so both show 1 in design mode
    ''' and 0 when the lookup is missing.
    ''' </summary>
    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property Subsidy_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.ToSchoolYear
        End Get
    End Property

    Public ReadOnly Property Subsidy_ToSchoolYear_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_ToSchoolYear", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Gives False for a missing lookup. Its visibility shows it in every view mode unless
    ''' UserCodeCheckVisibility says Hide.
    ''' </summary>
    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.LimitToOne
        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_LimitToOne", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_LimitToOne")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Same False-on-missing behaviour as the other subsidy flags, through the Boolean default of
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.OfferApplicants
        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_OfferApplicants", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_OfferApplicants")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Shares the language key "Archive" with ServiceType_Archive_Label but has its own override
    ''' key, so the two can be relabelled separately.
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Subsidy_Archive", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lblDsc
        End Get
    End Property

    ''' <summary>
    ''' No value is consulted, so only a user rule or an unexpected enum value can hide it.
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' Reads from CreatedBy_UserLK, which is guarded apart from the service-type and subsidy
    ''' lookups. It returns Nothing when that lookup is missing, and the NotSet rule treats that as
    ''' blank.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property CreatedBy_EmailSignature As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EmailSignature Value)"
            If CreatedBy_UserLK Is Nothing Then Return Nothing
            Return CreatedBy_UserLK.EmailSignature
        End Get
    End Property

    Public ReadOnly Property CreatedBy_EmailSignature_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("CreatedBy_EmailSignature", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property CreatedBy_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnums.NotSet
                            ' A blank or missing signature hides the field only in NotSet mode;
                            ' FullInspect and FullEdit still show an empty one.
                            If CreatedBy_EmailSignature = "" Then Return False
                        Case ViewModeEnums.FullInspect
                        Case ViewModeEnums.FullEdit
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    
    ''' <summary>
    ''' A flag from the creating user's lookup. Nothing in a Boolean getter gives False when
    ''' CreatedBy_UserLK is missing, and design mode also gives False.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property CreatedBy_LicenceAllocated As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If CreatedBy_UserLK Is Nothing Then Return Nothing
            Return CreatedBy_UserLK.LicenceAllocated
        End Get
    End Property

    ''' <summary>
    ''' The override key carries the CreatedBy_ prefix, so it stays distinct from any other property
    ''' that reads the same user column, while the language default is shared through the bare key.
    ''' </summary>
    Public ReadOnly Property CreatedBy_LicenceAllocated_Label As String
        Get
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("CreatedBy_LicenceAllocated", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            End If
            Return lblDsc
        End Get
    End Property
    
#End Region

#End Region

End Class
