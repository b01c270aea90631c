Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.Enums
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel


#Region " LKServiceType ServiceType Foreign Key Object "

#Region " ServiceType_SLASignRequestReminderPeriod "

    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Visible As Boolean
        Get
            Dim Result As Boolean
            ' UserCodeCheckVisibility is consulted first, and its No or Yes answer overrides the
            ' default rule. Any other return value matches no Case, so Result stays False and the
            ' field is hidden.
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_SLASignRequestReminderPeriod))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under Default, View mode hides an empty value. Every other mode shows the
                    ' field, so it can still be edited.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing with Nothing tests for the type's default value, so in View
                        ' mode a default value such as zero hides the field, as an empty one
                        ' would.
                        If ServiceType_SLASignRequestReminderPeriod = Nothing Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
            End Select
            Return Result
        End Get
    End Property

#End Region

#Region " ServiceType_SignTandCsText "

    ''' <summary>
    ''' MaxLength 4000 is the editor limit for this text, which is read-only here and comes from the
    ''' linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            ' The designer shows this placeholder instead of reading ServiceType_ServiceTypeLK.
            If Bootstrapper.IsDesignMode Then Return "(SignTandCsText Value)"
            ' This yields Nothing when no service type is linked. The visibility check treats
            ' Nothing as empty.
            Return ServiceType_ServiceTypeLK?.SignTandCsText
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim LanguageString As String = ""
            ' A label supplied by UserGetLabelDsc takes precedence. Otherwise the label comes from
            ' XperiosLanguage under the key "SignTandCsText", with the English text as fallback.
            If Not UserGetLabelDsc(NameOf(ServiceType_SignTandCsText), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_SignTandCsText))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string equals "", so a missing service type and an empty
                        ' text are both hidden in View mode.
                        If ServiceType_SignTandCsText = "" Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
            End Select
            Return Result
        End Get
    End Property

#End Region

#Region " ServiceType_Archive "

    <VSEditor("tblServiceType", "Archive")>
    Public ReadOnly Property ServiceType_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return CType(ServiceType_ServiceTypeLK?.Archive, Boolean)
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_Archive), LanguageString) Then
                ' The key "Archive" is the same one Subsidy_Archive_Label uses, so a translation
                ' entry for it changes both labels.
                LanguageString = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(ServiceType_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Both branches give True, so under Default the field shows in every mode,
                    ' even when empty. Only UserCodeCheckVisibility can hide it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Result = True
                        Case Else
                            Result = True
                    End Select
            End Select
            Return Result
        End Get
    End Property


#End Region

#End Region

#Region " LKSubsidy Subsidy Foreign Key Object "

#Region " Subsidy_Subsidy_LKObject "

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' This resolves the Subsidy key to its lookup view model and caches the result in
    ''' m_Subsidy_SubsidyLK. Setting it writes the key back and marks the row modified.
    ''' </summary>
    Public Property Subsidy_SubsidyLK As LKSubsidyViewModel
#Disable Warning BC42353 ' Function 'Subsidy_SubsidyLK' can crash at runtime because not all code paths return a value.
        Get
#Enable Warning BC42353 ' Function 'Subsidy_SubsidyLK' can crash at runtime because not all code paths return a value.
            ' Exit Property returns Nothing for the getter, which is what the suppressed warnings
            ' flag. An adjustment with no Subsidy key never reaches the lookups below.
            If Subsidy Is Nothing Then Exit Property
            ' Run code normally for forign key objects
            If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(SubsidyViewModel) Then
                ' When this row belongs to a collection whose parent is the subsidy itself, the
                ' parent's own lookup view model is returned without searching any list. The test
                ' is an exact type match, so a subclass of SubsidyViewModel falls through to the
                ' list search.
                Return CType(ParentCollection.ParentUpdateableViewModel, SubsidyViewModel).LKSubsidyViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.SubsidyLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso SubsidyLK Is Nothing Then
                Return Nothing
            Else
                ' The cached item is reused only while its ID still equals Subsidy. After the key
                ' changes, the lookup list is searched again.
                If m_Subsidy_SubsidyLK IsNot Nothing Then
                    If m_Subsidy_SubsidyLK.ID <> Subsidy Then
                    Else
                        Return m_Subsidy_SubsidyLK
                    End If
                End If
                ' The parent collection's SubsidyLK list takes precedence over this object's own
                ' SubsidyLK. The object's own list is used only when the row is not in a
                ' collection.
                If ParentCollection IsNot Nothing Then
                    For Each Item As LKSubsidyViewModel In ParentCollection.SubsidyLK
                        ' The first item with a matching ID wins, so a duplicate ID later in the
                        ' list is never returned.
                        If Item.ID = Subsidy Then
                            m_Subsidy_SubsidyLK = Item
                            Exit For
                        End If
                    Next
                Else
                    For Each Item As LKSubsidyViewModel In SubsidyLK
                        If Item.ID = Subsidy Then
                            m_Subsidy_SubsidyLK = Item
                            Exit For
                        End If
                    Next
                End If
                Return m_Subsidy_SubsidyLK
            End If
        End Get
        Set(value As LKSubsidyViewModel)
            ' Assigning Nothing clears the cached item but leaves the Subsidy key as it was. The
            ' getter will then look the item up again from the key.
            m_Subsidy_SubsidyLK = value
            If m_Subsidy_SubsidyLK IsNot Nothing Then
                ' The Is Nothing test handles an empty Subsidy key, where the <> comparison would
                ' not give True. The key and the modified flag change only when the ID actually
                ' differs.
                If Subsidy <> m_Subsidy_SubsidyLK.ID Or Subsidy Is Nothing Then
                    Subsidy = m_Subsidy_SubsidyLK.ID
                    ' An attached row reports the change through its ParentCollection rather than
                    ' through its own Modified flag.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Public ReadOnly Property Subsidy_DisplayName As String
        Get
            ' The placeholder keeps the designer from reading Subsidy_SubsidyLK.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' This yields Nothing when the adjustment has no subsidy or its ID is not in the
            ' lookup list.
            Return Subsidy_SubsidyLK?.DisplayName
        End Get
    End Property

#End Region

#Region " Subsidy_SubsidyDsc "

    ''' <summary>
    ''' MaxLength 50 here against 500 for SubsidyFullDsc separates the short description from the
    ''' full one.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            ' This yields Nothing without a linked subsidy, which Subsidy_SubsidyDsc_Visible
            ' treats as empty.
            Return Subsidy_SubsidyLK?.SubsidyDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyDsc_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_SubsidyDsc), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' Text fields follow one rule: an override from user code first, then, under Default, hide an
    ''' empty value in View mode only.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyDsc_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string equals "", so this hides both an unlinked subsidy
                        ' and an empty description in View mode.
                        If Subsidy_SubsidyDsc = "" Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
            End Select
            Return Result
        End Get
    End Property

#End Region

#Region " Subsidy_SubsidyFullDsc "

    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyFullDsc Value)"
            Return Subsidy_SubsidyLK?.SubsidyFullDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_SubsidyFullDsc), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyFullDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string equals "", so both an unlinked subsidy and an
                        ' empty full description are hidden in View mode.
                        If Subsidy_SubsidyFullDsc = "" Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
            End Select
            Return Result
        End Get
    End Property

#End Region

#Region " Subsidy_SchoolID "

    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return CType(Subsidy_SubsidyLK?.SchoolID, Guid)
        End Get
    End Property

    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_SchoolID), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return LanguageString
        End Get
    End Property

    ''' <summary>
    ''' The school ID is always shown under Default, because a Guid has no empty string form to test
    ''' for.
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SchoolID))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Result = True
                        Case Else
                            Result = True
                    End Select
            End Select
            Return Result
        End Get
    End Property


#End Region

#Region " Subsidy_SubsidyType "

    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            Dim Result As Boolean
            ' There is no property of this name, so the key is a string literal rather than
            ' NameOf. It must stay in step with whatever UserCodeCheckVisibility expects for this
            ' option.
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under Default this option is shown in every view mode, whatever subsidy type
                    ' is selected.
                    Result = True
            End Select
            Return Result
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Result = True
            End Select
            Return Result
        End Get
    End Property

#Region " Subsidy_SubsidyType "

    ''' <summary>
    ''' MaxLength 1 matches the single-character type codes handled in
    ''' Subsidy_SubsidyType_Formatted.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            ' "P" is returned in design mode, so the designer shows the percentage wording from
            ' Subsidy_SubsidyType_Formatted.
            If Bootstrapper.IsDesignMode Then Return "P"
            Return Subsidy_SubsidyLK?.SubsidyType
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get
            Dim LanguageString As String = ""
            ' A formatted value supplied by UserGetFormattedValue takes precedence over the fixed
            ' mapping below.
            If Not UserGetFormattedValue(NameOf(Subsidy_SubsidyType), LanguageString) Then
                If Subsidy_SubsidyType Is Nothing Then
                    LanguageString = ""
                Else
                    ' The mapping is "P" to "Percentage Subsidy" and "V" to "Value Subsidy". Any
                    ' other code gives an empty string. These texts do not go through
                    ' XperiosLanguage.
                    Select Case Subsidy_SubsidyType
                        Case "P"
                            LanguageString = "Percentage Subsidy"
                        Case "V"
                            LanguageString = "Value Subsidy"
                        Case Else
                            LanguageString = ""
                    End Select
                End If
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_SubsidyType), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyType))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Subsidy_SubsidyType_Formatted maps an unknown code to an empty string,
                        ' but this check only hides Nothing or "". An unrecognised code therefore
                        ' keeps the field visible in View mode with a blank formatted value.
                        If Subsidy_SubsidyType = "" Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
            End Select
            Return Result
        End Get
    End Property

#End Region

#End Region

#Region " Subsidy_SubsidyValue "

    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            ' In design mode a nonzero sample is returned, so Subsidy_SubsidyValue_Visible keeps
            ' the field shown in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Return CType(Subsidy_SubsidyLK?.SubsidyValue, Single)
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get
            Dim LanguageString As String = ""
            ' A formatted value supplied by UserGetFormattedValue takes precedence over the
            ' culture-based default.
            If Not UserGetFormattedValue(NameOf(Subsidy_SubsidyValue), LanguageString) Then
                ' Composite formatting uses the current culture, so 12.5 shows as "12.5" or "12,5"
                ' depending on the user's settings.
                LanguageString = String.Format("{0}", Subsidy_SubsidyValue)
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_SubsidyValue), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Subsidy_SubsidyValue is a Single, so comparing it with Nothing means
                        ' comparing with 0. In View mode a subsidy value of 0 is hidden as if it
                        ' were empty.
                        If Subsidy_SubsidyValue = Nothing Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
            End Select
            Return Result
        End Get
    End Property

#End Region

#Region " Subsidy_SubsidyCoversOutOfSchoolActivity "

    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return CType(Subsidy_SubsidyLK?.SubsidyCoversOutOfSchoolActivity, Boolean)
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_SubsidyCoversOutOfSchoolActivity), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyCoversOutOfSchoolActivity))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Result = True
                        Case Else
                            Result = True
                    End Select
            End Select
            Return Result
        End Get
    End Property

#End Region

#Region " Subsidy_SubsidyCoversTuition "

    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return CType(Subsidy_SubsidyLK?.SubsidyCoversTuition, Boolean)
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_SubsidyCoversTuition), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyCoversTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under Default a Boolean flag is always shown, even when False, because False
                    ' is a real answer and not an empty value.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Result = True
                        Case Else
                            Result = True
                    End Select
            End Select
            Return Result
        End Get
    End Property

#End Region

#Region " Subsidy_SubsidyCoversHire "

    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return CType(Subsidy_SubsidyLK?.SubsidyCoversHire, Boolean)
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_SubsidyCoversHire), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_SubsidyCoversHire))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Result = True
                        Case Else
                            Result = True
                    End Select
            End Select
            Return Result
        End Get
    End Property

#End Region

#Region " Subsidy_FromSchoolYear "

    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear As Byte
        Get
            ' The design-mode sample is 1 so the designer shows a nonzero year. FromSchoolYear is
            ' a Byte, so real values fall in the range 0 to 255.
            If Bootstrapper.IsDesignMode Then Return 1
            Return CType(Subsidy_SubsidyLK?.FromSchoolYear, Byte)
        End Get
    End Property

    Public ReadOnly Property Subsidy_FromSchoolYear_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_FromSchoolYear), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_FromSchoolYear_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_FromSchoolYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Result = True
                        Case Else
                            Result = True
                    End Select
            End Select
            Return Result
        End Get
    End Property

#End Region

#Region " Subsidy_ToSchoolYear "

    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property Subsidy_ToSchoolYear As Byte
        Get
            ' This uses the same sample as FromSchoolYear. ToSchoolYear is a Byte, limited to the
            ' range 0 to 255.
            If Bootstrapper.IsDesignMode Then Return 1
            Return CType(Subsidy_SubsidyLK?.ToSchoolYear, Byte)
        End Get
    End Property

    Public ReadOnly Property Subsidy_ToSchoolYear_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_ToSchoolYear), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_ToSchoolYear_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_ToSchoolYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Result = True
                        Case Else
                            Result = True
                    End Select
            End Select
            Return Result
        End Get
    End Property

#End Region

#Region " Subsidy_LimitToOne "

    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return CType(Subsidy_SubsidyLK?.LimitToOne, Boolean)
        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_LimitToOne), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_LimitToOne))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Result = True
                        Case Else
                            Result = True
                    End Select
            End Select
            Return Result
        End Get
    End Property

#End Region

#Region " Subsidy_OfferApplicants "

    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return CType(Subsidy_SubsidyLK?.OfferApplicants, Boolean)
        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_OfferApplicants), LanguageString) Then
                LanguageString = XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
            End If
            Return LanguageString
        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case Me.UserCodeCheckVisibility(NameOf(Subsidy_OfferApplicants))
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Result = True
                        Case Else
                            Result = True
                    End Select
            End Select
            Return Result
        End Get
    End Property

#End Region

#Region " Subsidy_Archive "

    <VSEditor("tblSubsidy", "Archive")>
    Public ReadOnly Property Subsidy_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return CType(Subsidy_SubsidyLK?.Archive, Boolean)
        End Get
    End Property

    Public ReadOnly Property Subsidy_Archive_Label As String
        Get
            Dim LanguageString As String = ""
            If Not UserGetLabelDsc(NameOf(Subsidy_Archive), LanguageString) Then
                ' This shares the "Archive" language key with ServiceType_Archive_Label.
                LanguageString = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LanguageString
        End Get
    End Property

#End Region

#End Region

End Class
