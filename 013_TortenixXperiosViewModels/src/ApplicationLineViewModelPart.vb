' Exposes the fields of one application line's ItemModel to a bound view, most as a typed value
' property with Label, Visible and ToolTip companions, and some with Formatted or IsChecked
' companions as well. Value getters read straight from ItemModel, or return a fixed value in
' design mode. Setters write through ChangePropertyValue, then flag ItemModel, this object and,
' when attached, ParentCollection as modified, and report the old value through PropertyModified.
' Companion properties hold no state: each is derived on demand from the value property and from
' the User* hooks, which are consulted before any default. Because companions are derived, setters
' raise PropertyChanged for them next to the value so bindings re-read them.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

    ''' <summary>
    ''' Checkbox-style switch for the optional ResourceGroup; its getter is purely HasValue, so the
    ''' checkbox can only show checked once a group is actually assigned.
    ''' </summary>
    Property ResourceGroup_IsChecked As Boolean
        Get
            Return ResourceGroup.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change so PropertyModified receives the checked state as it was
            ' before this set.
            Dim originalValue = ResourceGroup.HasValue
            ' Unchecking clears the group; checking never clears it, it only tries to pick one
            ' below.
            If value = False Then
                ResourceGroup = Nothing
            Else
                ' With an empty lookup list there is nothing to pick, so the user is told and
                ' ResourceGroup is left unassigned; the checkbox then falls back to unchecked when
                ' the getter is re-read.
                If AvailableResourceGroupLK.Count = 0 Then
                    DisplayMessage("Select " & Me.ResourceGroup_Label, "No 'Resource Groups' found. Please close this form and define at least one 'Resource Group' in order to select this option")
                Else
                    ' Checking defaults the selection to the first entry of
                    ' AvailableResourceGroupLK, replacing any group already chosen.
                    ResourceGroup_ResourceGroupLK = AvailableResourceGroupLK(0)
                    RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
                End If
            End If
            ' Raised even when nothing changed so a bound checkbox re-reads HasValue; this is what
            ' reverts the tick in the empty-list case.
            RaisePropertyChanged("ResourceGroup_IsChecked")
            RaisePropertyChanged("ResourceGroup_Visible")
            ' Always reports True as the new state, even when unchecking or when no group could be
            ' assigned.
            Me.PropertyModified("ResourceGroup_IsChecked", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility follows the same rule for every field in this class: the user hook decides first,
    ''' and only UseDefault falls through to view-mode logic; an unrecognised hook result hides the
    ''' field.
    ''' </summary>
    ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            ' Hide and Show from the hook override the view mode completely, so a field can be
            ' shown read-only even when empty.
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In read-only mode an unset group is hidden, since there is nothing to
                    ' display or edit; every other mode shows it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return ResourceGroup.HasValue
                        Case Else
                            Return True
                    End Select
                ' Any enum value not handled above is treated as hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the user-defined tooltip for ResourceGroup; no language-file fallback is used for
    ''' this field.
    ''' </summary>
    ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("ResourceGroup")
            ' VB string comparison treats Nothing as equal to "", so a Nothing from
            ' UserDefinedToolTip comes back as "" rather than Nothing.
            If result = "" Then Return ""
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Attribute ties this property to the SchoolID column of tblApplicationLine.
    ''' </summary>
    <VSEditor("tblApplicationLine", "SchoolID")>
    Property SchoolID As Guid?
        Get
            ' Design mode returns a fixed value so the designer never dereferences ItemModel.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Without an ItemModel the property reads as Nothing, the same as an unset SchoolID.
            If ItemModel IsNot Nothing Then
                If ItemModel.SchoolID IsNot Nothing Then
                    Return ItemModel.SchoolID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Without an ItemModel the set is silently dropped: no change, no notifications and no
            ' modified flags.
            If ItemModel Is Nothing Then Exit Property
            ' Taken before ChangePropertyValue updates ItemModel.SchoolID, so PropertyModified
            ' still sees the prior value.
            Dim originalValue = ItemModel.SchoolID
            ' Change notifications are raised only when ChangePropertyValue returns True; the
            ' modified flags below are set either way.
            If ChangePropertyValue(ItemModel.SchoolID, value, "SchoolID") Then
                RaisePropertyChanged("SchoolID")
                RaisePropertyChanged("SchoolID_Visible")
            End If
            ' ItemModel, this object and, when attached, ParentCollection are all marked modified
            ' on every accepted set, even when the new value equals the old one.
            ItemModel.MarkAsModified()
            ' ParentCollection is touched only while Attached, so a detached line can be edited
            ' without a collection.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("SchoolID", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' When the user hook returns False, the label comes from the language lookup keyed "SchoolID",
    ''' with "School ID" passed as the second argument.
    ''' </summary>
    ReadOnly Property SchoolID_Label As String
        Get
            'return the property label
            'get fancy here for looking up translations of the label
            Dim result As String = ""
            If UserGetLabelDsc("SchoolID", result) = False Then
                'Here we find if there is a language specific Label name for this property
                result = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other IsChecked switches, checking this one assigns no value; SchoolID must be
    ''' set separately before the checkbox shows as checked.
    ''' </summary>
    Property SchoolID_IsChecked As Boolean
        Get
            Return SchoolID.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue = SchoolID.HasValue
            ' Only unchecking has an effect: it routes Nothing through the SchoolID setter, which
            ' marks the line modified.
            If value = False Then
                SchoolID = Nothing
            End If
            ' Raised unconditionally so a tick on an empty SchoolID is re-read from HasValue and
            ' reverts to unchecked.
            RaisePropertyChanged("SchoolID_IsChecked")
            RaisePropertyChanged("SchoolID_Visible")
            Me.PropertyModified("SchoolID_IsChecked", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same hook-first rule as ResourceGroup_Visible; in read-only mode the field is hidden until
    ''' SchoolID has a value.
    ''' </summary>
    ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return SchoolID.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip only; Nothing is normalised to "" by the VB string comparison.
    ''' </summary>
    ReadOnly Property SchoolID_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("SchoolID")
            If result = "" Then Return ""
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The user hook may supply the text; otherwise a set date is formatted and an unset date stays
    ''' "".
    ''' </summary>
    ReadOnly Property SchoolStartDate_Formatted As String
        Get
            Dim result As String = ""
            ' A False result from the hook means it offered no text, so any value it left in
            ' result is overwritten when a date is present.
            If UserGetFormattedValue("SchoolStartDate", result) = False Then
                If SchoolStartDate.HasValue = True Then
                    ' Formats with the UI culture, not the current culture, as a two-digit day,
                    ' the abbreviated month name in that culture and a two-digit year.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.SchoolStartDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Attribute ties this property to the SchoolStartDate column of tblApplicationLine.
    ''' </summary>
    <VSEditor("tblApplicationLine", "SchoolStartDate")>
    Property SchoolStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.SchoolStartDate IsNot Nothing Then
                    Return ItemModel.SchoolStartDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' As with SchoolID, a set without an ItemModel is ignored entirely.
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.SchoolStartDate
            ' A real change refreshes SchoolStartDate_Formatted as well, since that text is
            ' computed from this value on each read.
            If ChangePropertyValue(ItemModel.SchoolStartDate, value, "SchoolStartDate") Then
                RaisePropertyChanged("SchoolStartDate")
                ' Visible must be re-read too, because in read-only mode it depends on HasValue.
                RaisePropertyChanged("SchoolStartDate_Formatted")
                RaisePropertyChanged("SchoolStartDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("SchoolStartDate", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The user label hook wins; otherwise the language lookup for "SchoolStartDate" is used, with
    ''' "School Start Date" passed as the second argument.
    ''' </summary>
    ReadOnly Property SchoolStartDate_Label As String
        Get
            'return the property label
            'get fancy here for looking up translations of the label
            Dim result As String = ""
            If UserGetLabelDsc("SchoolStartDate", result) = False Then
                'Here we find if there is a language specific Label name for this property
                result = XperiosLanguage.GetLanguageString("SchoolStartDate", "School Start Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Checking fills in today's date; unchecking clears the date. Both go through the
    ''' SchoolStartDate setter, so its own notifications and PropertyModified also fire.
    ''' </summary>
    Property SchoolStartDate_IsChecked As Boolean
        Get
            Return SchoolStartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue = SchoolStartDate.HasValue
            If value = False Then
                ' Clearing through the property rather than ItemModel keeps the Formatted and
                ' Visible notifications and the modified flags in step.
                SchoolStartDate = Nothing
            Else
                ' Now.Date strips the time part; checking an already dated field replaces its date
                ' with today's.
                SchoolStartDate = Now.Date
            End If
            RaisePropertyChanged("SchoolStartDate_IsChecked")
            RaisePropertyChanged("SchoolStartDate_Visible")
            ' Reported after the SchoolStartDate setter has already logged its own
            ' PropertyModified, so one click yields two entries.
            Me.PropertyModified("SchoolStartDate_IsChecked", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Hook-first visibility; in read-only mode an unset date is hidden.
    ''' </summary>
    ReadOnly Property SchoolStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Mirrors SchoolStartDate_IsChecked, so a read-only view shows the
                            ' date exactly when the checkbox would be ticked.
                            Return SchoolStartDate.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip only, with Nothing returned as "".
    ''' </summary>
    ReadOnly Property SchoolStartDate_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("SchoolStartDate")
            If result = "" Then Return ""
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Attribute ties this property to the SchoolYearOffset column of tblApplicationLine; the type
    ''' is non-nullable, so there is no IsChecked switch.
    ''' </summary>
    <VSEditor("tblApplicationLine", "SchoolYearOffset")>
    Property SchoolYearOffset As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.SchoolYearOffset
            Else
                ' Nothing converts to 0 for an Integer, so a missing ItemModel reads the same as
                ' an offset of zero.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Sets without an ItemModel are dropped; only SchoolYearOffset itself is notified on
            ' change, as no Formatted companion exists.
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.SchoolYearOffset
            If ChangePropertyValue(ItemModel.SchoolYearOffset, value, "SchoolYearOffset") Then
                RaisePropertyChanged("SchoolYearOffset")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("SchoolYearOffset", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User hook first; otherwise the language lookup for "SchoolYearOffset", with "School Year
    ''' Offset" passed as the second argument.
    ''' </summary>
    ReadOnly Property SchoolYearOffset_Label As String
        Get
            'return the property label
            'get fancy here for looking up translations of the label
            Dim result As String = ""
            If UserGetLabelDsc("SchoolYearOffset", result) = False Then
                'Here we find if there is a language specific Label name for this property
                result = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hook-first visibility with zero treated as empty.
    ''' </summary>
    ReadOnly Property SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Example: an offset of 0 in read-only mode hides the field, while 1
                            ' or -1 shows it; editable modes always show it.
                            Return SchoolYearOffset <> 0
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip only; Nothing from the hook becomes "".
    ''' </summary>
    ReadOnly Property SchoolYearOffset_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("SchoolYearOffset")
            If result = "" Then Return ""
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Attribute ties this property to the SEN column of tblApplicationLine and gives a MaxLength
    ''' of 4; nothing in this setter enforces that length.
    ''' </summary>
    <VSEditor("tblApplicationLine", "SEN", MaxLength:=4)>
    Property SEN As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SEN Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.SEN
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored before any flag is set, so SEN cannot be cleared to
            ' Nothing here, only to "".
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.SEN
            If ChangePropertyValue(ItemModel.SEN, value, "SEN") Then
                RaisePropertyChanged("SEN")
            End If
            ' Like the other setters, modified flags are set on every non-Nothing assignment
            ' whether or not the text changed.
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("SEN", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label hook first; the language lookup uses "SEN" as both the key and the second
    ''' argument.
    ''' </summary>
    ReadOnly Property SEN_Label As String
        Get
            'return the property label
            'get fancy here for looking up translations of the label
            Dim result As String = ""
            If UserGetLabelDsc("SEN", result) = False Then
                'Here we find if there is a language specific Label name for this property
                result = XperiosLanguage.GetLanguageString("SEN", "SEN")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hook-first visibility; in read-only mode an empty SEN is hidden.
    ''' </summary>
    ReadOnly Property SEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Nothing and "" both compare equal to "" in VB, so either hides the
                            ' field in read-only mode.
                            Return (Me.SEN <> "")
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip only, returned as "" when the hook gives Nothing.
    ''' </summary>
    ReadOnly Property SEN_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("SEN")
            If result = "" Then Return ""
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Attribute ties this non-nullable Guid to the ServiceType column of tblApplicationLine; it
    ''' has no IsChecked switch.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ServiceType")>
    Property ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            Else
                ' Nothing converts to the default Guid value here, not to a null.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.ServiceType
            If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
                RaisePropertyChanged("ServiceType")
                ' The lookup-bound ServiceType_ServiceTypeLK is notified as well so a selector
                ' showing the chosen service type refreshes.
                RaisePropertyChanged("ServiceType_ServiceTypeLK")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ServiceType", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User hook first; otherwise the language lookup for "ServiceType", with "Service Type" passed
    ''' as the second argument.
    ''' </summary>
    ReadOnly Property ServiceType_Label As String
        Get
            'return the property label
            'get fancy here for looking up translations of the label
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType", result) = False Then
                'Here we find if there is a language specific Label name for this property
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' With UseDefault the field is shown in every view mode, read-only included, because a
    ''' non-nullable Guid always has some value.
    ''' </summary>
    ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches return True, so for this field the view mode makes no
                    ' difference.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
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
    ''' Falls back to the language entry "ServiceType_ToolTip" when the user hook supplies nothing.
    ''' </summary>
    ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("ServiceType")
            ' The fallback lookup is given "" as its second argument, so without a language entry
            ' the tooltip can still be empty.
            If result = "" Then Return XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Attribute ties this Byte to the ServiceTypeCategory column of tblApplicationLine.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ServiceTypeCategory")>
    Property ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeCategory
            Else
                ' Nothing converts to 0 for a Byte.
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            ' Sets without an ItemModel are ignored; otherwise this follows the common
            ' change-and-flag sequence with only ServiceTypeCategory notified.
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.ServiceTypeCategory
            If ChangePropertyValue(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                RaisePropertyChanged("ServiceTypeCategory")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ServiceTypeCategory", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User hook first; otherwise the language lookup for "ServiceTypeCategory", with "Service Type
    ''' Category" passed as the second argument.
    ''' </summary>
    ReadOnly Property ServiceTypeCategory_Label As String
        Get
            'return the property label
            'get fancy here for looking up translations of the label
            Dim result As String = ""
            If UserGetLabelDsc("ServiceTypeCategory", result) = False Then
                'Here we find if there is a language specific Label name for this property
                result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' With UseDefault the field is shown in every view mode; only the hook can hide it.
    ''' </summary>
    ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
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
    ''' Falls back to the "ServiceTypeCategory_ToolTip" language entry when the hook returns Nothing
    ''' or "".
    ''' </summary>
    ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("ServiceTypeCategory")
            If result = "" Then Return XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Attribute ties this Boolean to the ShareContactInfo column of tblApplicationLine.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ShareContactInfo")>
    Property ShareContactInfo As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.ShareContactInfo
            Else
                ' Nothing converts to False for a Boolean, so a missing ItemModel reads as not
                ' sharing.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' Common setter sequence; a set without ItemModel is ignored.
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.ShareContactInfo
            If ChangePropertyValue(ItemModel.ShareContactInfo, value, "ShareContactInfo") Then
                RaisePropertyChanged("ShareContactInfo")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("ShareContactInfo", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User hook first; otherwise the language lookup for "ShareContactInfo", with "Share Contact
    ''' Info" passed as the second argument.
    ''' </summary>
    ReadOnly Property ShareContactInfo_Label As String
        Get
            'return the property label
            'get fancy here for looking up translations of the label
            Dim result As String = ""
            If UserGetLabelDsc("ShareContactInfo", result) = False Then
                'Here we find if there is a language specific Label name for this property
                result = XperiosLanguage.GetLanguageString("ShareContactInfo", "Share Contact Info")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode under UseDefault, since False is a meaningful value for this flag.
    ''' </summary>
    ReadOnly Property ShareContactInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ShareContactInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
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
    ''' User tooltip only, with Nothing returned as "".
    ''' </summary>
    ReadOnly Property ShareContactInfo_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("ShareContactInfo")
            If result = "" Then Return ""
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The user hook may supply the text; otherwise the amount is formatted as currency.
    ''' </summary>
    ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Dim result As String = ""
            ' String.Format without a provider uses the current culture, not the UI culture used
            ' for SchoolStartDate; example: 12.5 in an en-US culture gives "$12.50".
            If UserGetFormattedValue("SiblingDiscount", result) = False Then result = String.Format("{0:c}", SiblingDiscount)
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Attribute ties this Decimal to the SiblingDiscount column of tblApplicationLine.
    ''' </summary>
    <VSEditor("tblApplicationLine", "SiblingDiscount")>
    Property SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscount
            Else
                ' Nothing converts to 0 for a Decimal.
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.SiblingDiscount
            ' A real change also notifies SiblingDiscount_Formatted, which is recomputed from this
            ' value on each read.
            If ChangePropertyValue(ItemModel.SiblingDiscount, value, "SiblingDiscount") Then
                RaisePropertyChanged("SiblingDiscount")
                RaisePropertyChanged("SiblingDiscount_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("SiblingDiscount", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User hook first; otherwise the language lookup for "SiblingDiscount", with "Sibling
    ''' Discount" passed as the second argument.
    ''' </summary>
    ReadOnly Property SiblingDiscount_Label As String
        Get
            'return the property label
            'get fancy here for looking up translations of the label
            Dim result As String = ""
            If UserGetLabelDsc("SiblingDiscount", result) = False Then
                'Here we find if there is a language specific Label name for this property
                result = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hook-first visibility with a zero discount treated as empty.
    ''' </summary>
    ReadOnly Property SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Example: a discount of 0 in read-only mode is hidden, while 12.5 is
                            ' shown; editable modes always show it.
                            Return SiblingDiscount <> 0
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "SiblingDiscount_ToolTip" language entry when no user tooltip exists.
    ''' </summary>
    ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("SiblingDiscount")
            ' The fallback lookup is given "" as its second argument, so the tooltip may still be
            ' "".
            If result = "" Then Return XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Attribute ties this property to the SiblingDiscountType column of tblApplicationLine and
    ''' gives a MaxLength of 1, which this setter does not check.
    ''' </summary>
    <VSEditor("tblApplicationLine", "SiblingDiscountType", MaxLength:=1)>
    Property SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SiblingDiscountType Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscountType
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored before any flag is set, so the type cannot be
            ' cleared to Nothing, only to "".
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim originalValue = ItemModel.SiblingDiscountType
            If ChangePropertyValue(ItemModel.SiblingDiscountType, value, "SiblingDiscountType") Then
                RaisePropertyChanged("SiblingDiscountType")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified("SiblingDiscountType", originalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User hook first; otherwise the language lookup for "SiblingDiscountType", with "Sibling
    ''' Discount Type" passed as the second argument.
    ''' </summary>
    ReadOnly Property SiblingDiscountType_Label As String
        Get
            'return the property label
            'get fancy here for looking up translations of the label
            Dim result As String = ""
            If UserGetLabelDsc("SiblingDiscountType", result) = False Then
                'Here we find if there is a language specific Label name for this property
                result = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hook-first visibility; in read-only mode an empty type is hidden.
    ''' </summary>
    ReadOnly Property SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Nothing compares equal to "" here, so both a missing and an empty
                            ' type hide the field.
                            Return Me.SiblingDiscountType <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "SiblingDiscountType_ToolTip" language entry when the hook returns Nothing
    ''' or "".
    ''' </summary>
    ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            Dim result As String = Me.UserDefinedToolTip("SiblingDiscountType")
            If result = "" Then Return XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The user hook may supply the text; otherwise the value is rendered with no format specifier.
    ''' </summary>
    ReadOnly Property SiblingDiscountValue_Formatted As String
        Get
            Dim result As String = ""
            ' "{0}" applies no numeric format and uses the current culture's default ToString.
            If UserGetFormattedValue("SiblingDiscountValue", result) = False Then result = String.Format("{0}", SiblingDiscountValue)
            Return result
        End Get
    End Property

End Class
