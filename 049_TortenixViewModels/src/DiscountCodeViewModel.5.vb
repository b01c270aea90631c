' Exposes on the discount code card read-only fields taken from four related lookup records:
' service type, activity section, activity level and audition. For each relation, a lookup
' property matches the card's stored key against a lookup list and caches the match. The value
' properties read through that lookup with null-conditional access, so an unset key or an unloaded
' list gives empty values instead of errors. Each value also has a Label and a Visible property,
' which first ask per-field user hooks keyed by the property's own name and then fall back to
' shared text or built-in rules.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Partial Public Class DiscountCodeViewModel
    Inherits RecordCardBaseViewModel(Of DiscountCodeModel)

#Region "Field Declarations"
#End Region

#Region "Lookup Properties"

#Region "Service Type"
    ''' <summary>
    ''' Reads through the resolved service type record. When no record is resolved, the ?. operator
    ''' yields Nothing, and the Visible check below treats that as an empty value. In design mode a
    ''' fixed placeholder is shown instead, so the designer can lay out the field without data.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            Return If(Bootstrapper.isDesignMode, "(DelegateType3 Value)", ServiceType_ServiceTypeLK?.DelegateType3)
        End Get
    End Property

    ''' <summary>
    ''' The label key passed to the hook is the full property name. The key given to GetTextString
    ''' is only the column name, so every Archive label on this card shares one text entry while
    ''' each can still be overridden on its own.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            ' Starts as an empty string, so a hook that reports success without assigning anything
            ' still yields an empty label rather than Nothing.
            Dim label As String = ""
            ' Only when the user hook returns False is the shared text looked up. The second
            ' argument is passed as the default text for that key.
            If Not UserGetLabelDsc("ServiceType_DelegateType3", label) Then label = EnsembleViewModel.GetTextString("DelegateType3", "Delegate Type 3")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Turns the field's configured visibility into a Boolean for binding. NotVisible and Visible
    ''' are absolute. EditAndCheck depends on the view mode and on whether the value is empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' EditAndCheck always shows the field while editing, but hides it in view-only
                ' mode when it holds nothing, so read-only cards do not show blank rows.
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' In Visual Basic a Nothing string compares equal to "", so this branch
                        ' also hides the field when the service type record could not be resolved
                        ' at all.
                        If ServiceType_DelegateType3 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any visibility value not handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as DelegateType3. The string passed to each hook must match this property's
    ''' name for user overrides to reach this field.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            Return If(Bootstrapper.isDesignMode, "(DelegateType4 Value)", ServiceType_ServiceTypeLK?.DelegateType4)
        End Get
    End Property

    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType4", label) Then label = EnsembleViewModel.GetTextString("DelegateType4", "Delegate Type 4")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rules as DelegateType3, with the emptiness test applied to DelegateType4.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If ServiceType_DelegateType4 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean column of the resolved service type record. The design-mode placeholder is False.
    ''' </summary>
    <VSEditor("tblServiceType", "Archive")>
    Public ReadOnly Property ServiceType_Archive As Boolean
        Get
            Return If(Bootstrapper.isDesignMode, False, ServiceType_ServiceTypeLK?.Archive)
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_Archive", label) Then label = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state to test, so both view-mode branches return True. Under
    ''' EditAndCheck the field is therefore shown in every view mode, and only NotVisible or an
    ''' unrecognised value hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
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


#Region "Activity Section"
    ''' <summary>
    ''' Resolves the ActivitySection key on this card to its record in the ActivitySectionLK list.
    ''' The match is cached so repeated reads by the dependent properties below do not rescan the
    ''' list. Every ActivitySection_* value reads through this property, so any change here affects
    ''' all of them.
    ''' </summary>
    Public Property ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
        Get
            ' With no key set there is nothing to look up. The cache is left as it is and not
            ' consulted.
            If ActivitySection IsNot Nothing Then
                ' If the lookup list has not been loaded yet, the result is Nothing. The cache is
                ' not touched, so a later read, once the list exists, can still resolve the
                ' record.
                If ActivitySectionLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached record is reused only while its ID still equals the current key.
                    ' If the key changed, for example from record A's ID to record B's, the cached
                    ' A is discarded and the list is searched again for B.
                    If m_ActivitySection_ActivitySectionLK Is Nothing OrElse
                            m_ActivitySection_ActivitySectionLK.ID <> ActivitySection Then
                        ' Cleared before the search so that a key with no match in the list
                        ' returns Nothing instead of the previously cached record.
                        m_ActivitySection_ActivitySectionLK = Nothing
                        ' Linear scan that stops at the first record whose ID matches. If the list
                        ' held duplicate IDs, the earliest one wins.
                        For Each refrec In ActivitySectionLK
                            If refrec.ID = ActivitySection Then
                                m_ActivitySection_ActivitySectionLK = refrec
                                Exit For
                            End If
                        Next
                    End If
                    Return m_ActivitySection_ActivitySectionLK
                End If
            Else
                Return Nothing
            End If
        End Get

        Set(value As LKActivitySectionViewModel)
            ' The assigned record becomes the cache even when it is Nothing. Assigning Nothing
            ' leaves the key unchanged, so the next read finds an empty cache and resolves the
            ' same key again from the list.
            m_ActivitySection_ActivitySectionLK = value
            ' Writes the key and marks the card modified only when a real record is assigned and
            ' the key differs or is unset. If the key is a nullable value, <> against an empty key
            ' does not yield True, so the explicit Is Nothing test is what lets the first
            ' selection store its ID.
            If m_ActivitySection_ActivitySectionLK IsNot Nothing AndAlso
                   (ActivitySection <> m_ActivitySection_ActivitySectionLK.ID OrElse ActivitySection Is Nothing) Then
                ActivitySection = m_ActivitySection_ActivitySectionLK.ID
                ' Raised only on an actual change, so reselecting the record that is already
                ' linked does not mark the card as edited.
                MyBase.Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display text of the resolved activity section. It is Nothing when the key is unset, the list
    ''' is not loaded or no record matches.
    ''' </summary>
    Public ReadOnly Property ActivitySection_DisplayName As String
        Get
            Return If(Bootstrapper.isDesignMode, "(DisplayName)", ActivitySection_ActivitySectionLK?.DisplayName)
        End Get
    End Property

    ''' <summary>
    ''' Description column of the resolved activity section record. It falls back to Nothing through
    ''' ?. in the same cases as DisplayName.
    ''' </summary>
    <VSEditor("tblActivitySection", "ActivitySectionDsc", MaxLength:=255)>
    Public ReadOnly Property ActivitySection_ActivitySectionDsc As String
        Get
            Return If(Bootstrapper.isDesignMode, "(ActivitySectionDsc Value)", ActivitySection_ActivitySectionLK?.ActivitySectionDsc)
        End Get
    End Property

    ''' <summary>
    ''' Label lookup with the property name as hook key and the column name as shared text key.
    ''' </summary>
    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivitySection_ActivitySectionDsc", label) Then label = EnsembleViewModel.GetTextString("ActivitySectionDsc", "Activity Section")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' View-only cards hide this field when no description is present, including when the record is
    ''' unresolved and the value is Nothing.
    ''' </summary>
    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_ActivitySectionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If ActivitySection_ActivitySectionDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Narrative text of the resolved activity section, read through the same cached lookup.
    ''' </summary>
    <VSEditor("tblActivitySection", "ActivitySectionNarrative", MaxLength:=1024)>
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative As String
        Get
            Return If(Bootstrapper.isDesignMode, "(ActivitySectionNarrative Value)", ActivitySection_ActivitySectionLK?.ActivitySectionNarrative)
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivitySection_ActivitySectionNarrative", label) Then label = EnsembleViewModel.GetTextString("ActivitySectionNarrative", "Activity Section Narrative")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Same EditAndCheck rule: always shown while editing, hidden in view-only mode when the
    ''' narrative is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_ActivitySectionNarrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If ActivitySection_ActivitySectionNarrative = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag on the resolved activity section record. The design-mode placeholder is False.
    ''' </summary>
    <VSEditor("tblActivitySection", "ImageExists")>
    Public ReadOnly Property ActivitySection_ImageExists As Boolean
        Get
            Return If(Bootstrapper.isDesignMode, False, ActivitySection_ActivitySectionLK?.ImageExists)
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ImageExists_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivitySection_ImageExists", label) Then label = EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Both view-mode branches return True, so under EditAndCheck this flag is shown in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ActivitySection_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive column of the activity section record. Its label below shares the "Archive" text key
    ''' with the other Archive fields on this card.
    ''' </summary>
    <VSEditor("tblActivitySection", "Archive")>
    Public ReadOnly Property ActivitySection_Archive As Boolean
        Get
            Return If(Bootstrapper.isDesignMode, False, ActivitySection_ActivitySectionLK?.Archive)
        End Get
    End Property

    Public ReadOnly Property ActivitySection_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivitySection_Archive", label) Then label = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Like the other Boolean fields, EditAndCheck has no emptiness test here and shows the field
    ''' in both view modes.
    ''' </summary>
    Public ReadOnly Property ActivitySection_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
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

#Region "Activity Level"
    ''' <summary>
    ''' Same resolve-and-cache logic as the activity section lookup, matching the ActivityLevel key
    ''' against ActivityLevelLK. The cached record is reused only while its ID equals the key, and a
    ''' key with no match yields Nothing.
    ''' </summary>
    Public Property ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
        Get
            If ActivityLevel IsNot Nothing Then
                If ActivityLevelLK Is Nothing Then
                    Return Nothing
                Else
                    ' A stale cache, whose ID no longer equals the key, is cleared and the list
                    ' rescanned. This keeps every ActivityLevel_* property in step with the
                    ' current key.
                    If m_ActivityLevel_ActivityLevelLK Is Nothing OrElse
                            m_ActivityLevel_ActivityLevelLK.ID <> ActivityLevel Then
                        m_ActivityLevel_ActivityLevelLK = Nothing
                        For Each refrec In ActivityLevelLK
                            If refrec.ID = ActivityLevel Then
                                m_ActivityLevel_ActivityLevelLK = refrec
                                Exit For
                            End If
                        Next
                    End If
                    Return m_ActivityLevel_ActivityLevelLK
                End If
            Else
                Return Nothing
            End If
        End Get

        Set(value As LKActivityLevelViewModel)
            ' Setting Nothing clears only the cache, not the ActivityLevel key. The next read
            ' therefore resolves the existing key again.
            m_ActivityLevel_ActivityLevelLK = value
            ' The key and Modified flag change only for a non-Nothing record whose ID differs from
            ' the current key, or when the key is still unset.
            If m_ActivityLevel_ActivityLevelLK IsNot Nothing AndAlso
                   (ActivityLevel <> m_ActivityLevel_ActivityLevelLK.ID OrElse ActivityLevel Is Nothing) Then
                ActivityLevel = m_ActivityLevel_ActivityLevelLK.ID
                MyBase.Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the resolved activity level, or Nothing when it cannot be resolved.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_DisplayName As String
        Get
            Return If(Bootstrapper.isDesignMode, "(DisplayName)", ActivityLevel_ActivityLevelLK?.DisplayName)
        End Get
    End Property

    ''' <summary>
    ''' Description of the resolved activity level record.
    ''' </summary>
    <VSEditor("tblActivityLevel", "ActivityLevelDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc As String
        Get
            Return If(Bootstrapper.isDesignMode, "(ActivityLevelDsc Value)", ActivityLevel_ActivityLevelLK?.ActivityLevelDsc)
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityLevel_ActivityLevelDsc", label) Then label = EnsembleViewModel.GetTextString("ActivityLevelDsc", "Activity Level")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In view-only mode an empty or unresolved description hides the field. In edit mode it is
    ''' always shown.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel_ActivityLevelDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If ActivityLevel_ActivityLevelDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive flag of the activity level record, with False as the design-mode placeholder.
    ''' </summary>
    <VSEditor("tblActivityLevel", "Archive")>
    Public ReadOnly Property ActivityLevel_Archive As Boolean
        Get
            Return If(Bootstrapper.isDesignMode, False, ActivityLevel_ActivityLevelLK?.Archive)
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_Archive_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityLevel_Archive", label) Then label = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Under EditAndCheck this Boolean field is shown in both view modes.
    ''' </summary>
    Public ReadOnly Property ActivityLevel_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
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

#Region "Audition"
    ''' <summary>
    ''' Resolves the Audition key against AuditionLK with the same caching rules as the other
    ''' lookups. All Audition_* values below depend on it, including the dates used for formatting
    ''' and visibility.
    ''' </summary>
    Public Property Audition_AuditionLK As LKAuditionViewModel
        Get
            If Audition IsNot Nothing Then
                If AuditionLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is reused while its ID matches Audition. Otherwise the list is
                    ' searched again, and the result is Nothing if no entry matches.
                    If m_Audition_AuditionLK Is Nothing OrElse
                            m_Audition_AuditionLK.ID <> Audition Then
                        m_Audition_AuditionLK = Nothing
                        For Each refrec In AuditionLK
                            If refrec.ID = Audition Then
                                m_Audition_AuditionLK = refrec
                                Exit For
                            End If
                        Next
                    End If
                    Return m_Audition_AuditionLK
                End If
            Else
                Return Nothing
            End If
        End Get

        Set(value As LKAuditionViewModel)
            ' As with the other lookups, assigning Nothing clears only the cached record and keeps
            ' the Audition key.
            m_Audition_AuditionLK = value
            ' The key is rewritten and the card flagged as modified only for a genuinely
            ' different, non-Nothing selection or when no key is set yet.
            If m_Audition_AuditionLK IsNot Nothing AndAlso
                   (Audition <> m_Audition_AuditionLK.ID OrElse Audition Is Nothing) Then
                Audition = m_Audition_AuditionLK.ID
                MyBase.Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the resolved audition record.
    ''' </summary>
    Public ReadOnly Property Audition_DisplayName As String
        Get
            Return If(Bootstrapper.isDesignMode, "(DisplayName)", Audition_AuditionLK?.DisplayName)
        End Get
    End Property

    ''' <summary>
    ''' Description of the resolved audition.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public ReadOnly Property Audition_AuditionDsc As String
        Get
            Return If(Bootstrapper.isDesignMode, "(AuditionDsc Value)", Audition_AuditionLK?.AuditionDsc)
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Audition_AuditionDsc", label) Then label = EnsembleViewModel.GetTextString("AuditionDsc", "Audition")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Hidden in view-only mode when the description is empty or the audition is unresolved.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Audition_AuditionDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Code column of the resolved audition record.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionCode", MaxLength:=30)>
    Public ReadOnly Property Audition_AuditionCode As String
        Get
            Return If(Bootstrapper.isDesignMode, "(AuditionCode Value)", Audition_AuditionLK?.AuditionCode)
        End Get
    End Property

    Public ReadOnly Property Audition_AuditionCode_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Audition_AuditionCode", label) Then label = EnsembleViewModel.GetTextString("AuditionCode", "Audition Code")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' In view-only mode an empty or Nothing code hides the field. In edit mode it is always
    ''' visible.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Audition_AuditionCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Key of the audition's own service type, read from the resolved audition record.
    ''' </summary>
    <VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property Audition_ServiceType As Guid
        Get
            Return If(Bootstrapper.isDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), Audition_AuditionLK?.ServiceType)
        End Get
    End Property

    Public ReadOnly Property Audition_ServiceType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Audition_ServiceType", label) Then label = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' There is no emptiness test for this key, so under EditAndCheck it is visible in both view
    ''' modes.
    ''' </summary>
    Public ReadOnly Property Audition_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Start date of the resolved audition.
    ''' </summary>
    <VSEditor("tblAudition", "StartDate")>
    Public ReadOnly Property Audition_StartDate As DateTime
        Get
            Return If(Bootstrapper.isDesignMode, CDate("01-Jan-2000"), Audition_AuditionLK?.StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Text form of the start date for display. A user hook may supply the whole text. Otherwise
    ''' the date is formatted locally.
    ''' </summary>
    Public ReadOnly Property Audition_StartDate_Formatted As String
        Get
            Dim txt As String = ""
            ' The custom pattern gives a two-digit day, the month abbreviation from the current UI
            ' culture and a two-digit year separated by hyphens. The same date therefore shows a
            ' different month abbreviation under a different UI culture.
            If Not UserGetFormattedValue("Audition_StartDate", txt) Then txt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_StartDate)
            Return txt
        End Get
    End Property

    Public ReadOnly Property Audition_StartDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Audition_StartDate", label) Then label = EnsembleViewModel.GetTextString("StartDate", "Start Date")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Date visibility follows the same EditAndCheck rule as the text fields, with the default date
    ''' standing in for an empty value.
    ''' </summary>
    Public ReadOnly Property Audition_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' A time-only Visual Basic date literal equals the default DateTime value.
                        ' An unset start date is therefore treated as empty and hidden on
                        ' view-only cards.
                        If Audition_StartDate = #12:00:00 AM# Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' End date of the resolved audition, read through the same cached lookup as the start date.
    ''' </summary>
    <VSEditor("tblAudition", "EndDate")>
    Public ReadOnly Property Audition_EndDate As DateTime
        Get
            Return If(Bootstrapper.isDesignMode, CDate("01-Jan-2000"), Audition_AuditionLK?.EndDate)
        End Get
    End Property

    ''' <summary>
    ''' Formatted like the start date. A user hook can override the text, and otherwise the
    ''' culture-aware two-digit-year pattern is used.
    ''' </summary>
    Public ReadOnly Property Audition_EndDate_Formatted As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue("Audition_EndDate", txt) Then txt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_EndDate)
            Return txt
        End Get
    End Property

    Public ReadOnly Property Audition_EndDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Audition_EndDate", label) Then label = EnsembleViewModel.GetTextString("EndDate", "End Date")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' An end date equal to the default DateTime is treated as empty and hidden in view-only mode.
    ''' </summary>
    Public ReadOnly Property Audition_EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        ' The same default-value comparison as for the start date, applied to the
                        ' end date.
                        If Audition_EndDate = #12:00:00 AM# Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Long free-text description of the resolved audition.
    ''' </summary>
    <VSEditor("tblAudition", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property Audition_FullDsc As String
        Get
            Return If(Bootstrapper.isDesignMode, "(FullDsc Value)", Audition_AuditionLK?.FullDsc)
        End Get
    End Property

    ''' <summary>
    ''' The shared text key is FullDsc, with "Full" as the default text when no user label is
    ''' supplied.
    ''' </summary>
    Public ReadOnly Property Audition_FullDsc_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Audition_FullDsc", label) Then label = EnsembleViewModel.GetTextString("FullDsc", "Full")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Hidden on view-only cards when the full description is empty or the audition is unresolved,
    ''' and always shown while editing.
    ''' </summary>
    Public ReadOnly Property Audition_FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.EditAndCheck
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
                        If Audition_FullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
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
