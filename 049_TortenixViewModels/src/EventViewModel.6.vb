' Flattens columns of the event's related rows (activity section, activity level, service type and
' centre) into read-only properties that a record card can bind to directly. Each related row is
' found by scanning a lookup list for the entry whose ID equals the event's key. The match is
' cached in a backing field until the key changes, and assigning a row writes its ID back to the
' key and flags the record modified. Every exposed column has a _Label property, which asks a user
' hook before falling back to a text key with default wording, and a _Visible property, which
' follows a user visibility hook and otherwise decides by view mode. In design mode the value
' getters return placeholders and never read the lookups.
Option Strict On
Option Explicit On
Option Infer On

Imports System
Imports System.Collections.Generic
Imports Tortenix.Core
Imports Tortenix.Core.TortenixCoreEnums
Imports Tortenix.Core.Common
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.Models.ZendevioEnums
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of EventModel)

#Region " DB Table Fields "

#Region " parent tables fields - by IDs "

#Region " ActivitySection - LKActivitySectionViewModel "

    ''' <summary>
    ''' Resolves the activity section row for the event's ActivitySection key. Every
    ''' ActivitySection_* column below reads through this property, so a single resolution feeds all
    ''' of them and they stay consistent with each other.
    ''' </summary>
    Public Property ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
        Get
            ' An unset key returns Nothing without scanning. Each dependent column then returns
            ' its empty value: Nothing for strings and False for flags.
            If ActivitySection IsNot Nothing Then
                ' With no lookup list loaded there is nothing to match against, so Nothing is
                ' returned and the cached row is left untouched.
                If ActivitySectionLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached row is reused while its ID still equals the key; an empty cache
                    ' or a changed key triggers a fresh linear scan. Example: the key moves from
                    ' row A to row B, the cached A no longer matches, the cache is cleared and the
                    ' scan stops at B.
                    If m_ActivitySection_ActivitySectionLK Is Nothing OrElse m_ActivitySection_ActivitySectionLK.ID <> ActivitySection Then
                        ' Clearing before the scan means a key with no matching entry leaves the
                        ' cache empty and returns Nothing rather than a stale row. Because the
                        ' cache is then empty, the next read scans the list again.
                        m_ActivitySection_ActivitySectionLK = Nothing
                        For Each _ActivitySectionLK As LKActivitySectionViewModel In ActivitySectionLK
                            Dim lActivitySectionLK = DirectCast(_ActivitySectionLK, LKActivitySectionViewModel)
                            If lActivitySectionLK.ID = ActivitySection Then
                                m_ActivitySection_ActivitySectionLK = lActivitySectionLK
                                ' The scan stops at the first match, so if the list held two
                                ' entries with the same ID the earlier one would be used.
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
            ' Assigning Nothing only clears the cache and leaves the key as it was. The next read
            ' then scans and finds the row for the existing key again.
            m_ActivitySection_ActivitySectionLK = value
            ' The key is rewritten and Modified raised only when the chosen row's ID differs from
            ' the key or the key is unset. Choosing the row that is already selected therefore
            ' leaves the record unmodified.
            If m_ActivitySection_ActivitySectionLK IsNot Nothing AndAlso (ActivitySection <> m_ActivitySection_ActivitySectionLK.ID OrElse ActivitySection Is Nothing) Then
                ActivitySection = m_ActivitySection_ActivitySectionLK.ID
                Me.Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Design mode returns a placeholder; otherwise this is the lookup row's DisplayName, or
    ''' Nothing when no row resolves.
    ''' </summary>
    Public ReadOnly Property ActivitySection_DisplayName As String
        Get

            If Bootstrapper.isDesignMode Then Return "(DisplayName)"

            Return If(ActivitySection_ActivitySectionLK Is Nothing, Nothing, (ActivitySection_ActivitySectionLK.DisplayName))

        End Get
    End Property

    <VSEditor("tblActivitySection", "ActivitySectionDsc", MaxLength:=255)>
    Public ReadOnly Property ActivitySection_ActivitySectionDsc As String
        Get

            ' A bracketed placeholder lets the designer show text without a loaded lookup list or
            ' a key.
            If Bootstrapper.isDesignMode Then Return "(ActivitySectionDsc Value)"

            ' The lookup's value passes through unchanged; with no resolved row the property is
            ' Nothing.
            Return If(ActivitySection_ActivitySectionLK Is Nothing, Nothing, (ActivitySection_ActivitySectionLK.ActivitySectionDsc))

        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Label As String
        Get
            ' UserGetLabelDsc fills this ByRef whenever the hook supplies a caption.
            Dim _PropertyDesc As String = ""

            ' The user hook gets first say on the caption, keyed by this property's name through
            ' NameOf. Only when the hook returns False is the text key with its default wording
            ' used.
            If Me.UserGetLabelDsc(NameOf(ActivitySection_ActivitySectionDsc), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("ActivitySectionDsc", "Activity Section")
            End If

        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Visible As Boolean
        Get
            ' UserCodeCheckVisibility can force the field hidden or shown; a Check answer hands
            ' the decision to the view-mode rules below.
            Select Case UserCodeCheckVisibility(NameOf(ActivitySection_ActivitySectionDsc))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    ' Edit mode always shows the field so that it can be filled in. A view mode
                    ' other than Edit or Read falls out of both Select blocks, and the property
                    ' returns False, the Boolean default.
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' In Read mode a blank description is hidden. VB string comparison
                            ' treats Nothing like a zero-length string, so an unresolved row hides
                            ' the field as well.
                            Return ActivitySection_ActivitySectionDsc <> ""

                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblActivitySection", "ActivitySectionNarrative", MaxLength:=1024)>
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative As String
        Get

            If Bootstrapper.isDesignMode Then Return "(ActivitySectionNarrative Value)"

            Return If(ActivitySection_ActivitySectionLK Is Nothing, Nothing, (ActivitySection_ActivitySectionLK.ActivitySectionNarrative))

        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Label As String
        Get
            Dim _PropertyDesc As String = ""

            ' Same order as the description label: the hook first, keyed by the narrative
            ' property's name, then the "ActivitySectionNarrative" text key.
            If Me.UserGetLabelDsc(NameOf(ActivitySection_ActivitySectionNarrative), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("ActivitySectionNarrative", "Activity Section Narrative")
            End If

        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivitySection_ActivitySectionNarrative))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' Read mode hides a blank narrative, following the same rule as the
                            ' description.
                            Return ActivitySection_ActivitySectionNarrative <> ""

                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblActivitySection", "ImageExists")>
    Public ReadOnly Property ActivitySection_ImageExists As Boolean
        Get

            ' Returning Nothing from a Boolean property yields False, so the designer shows the
            ' flag unset.
            If Bootstrapper.isDesignMode Then Return Nothing

            ' With no resolved row, the If operator's Nothing converts to False, so a missing
            ' section reads as having no image.
            Return If(ActivitySection_ActivitySectionLK Is Nothing, Nothing, (ActivitySection_ActivitySectionLK.ImageExists))

        End Get
    End Property

    Public ReadOnly Property ActivitySection_ImageExists_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(ActivitySection_ImageExists), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("ImageExists", "Image Exists")
            End If

        End Get
    End Property

    Public ReadOnly Property ActivitySection_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivitySection_ImageExists))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' A Boolean flag has no blank state, so both Edit and Read show it
                            ' whenever the hook answers Check.
                            Return True

                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblActivitySection", "Archive")>
    Public ReadOnly Property ActivitySection_Archive As Boolean
        Get

            If Bootstrapper.isDesignMode Then Return Nothing

            ' A missing section row reads as not archived, because Nothing becomes False here.
            Return If(ActivitySection_ActivitySectionLK Is Nothing, Nothing, (ActivitySection_ActivitySectionLK.Archive))

        End Get
    End Property

    Public ReadOnly Property ActivitySection_Archive_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(ActivitySection_Archive), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                ' All three Archive labels in this class use the shared "Archive" text key, so one
                ' text entry relabels all of them.
                Return GetTextString("Archive", "Archive")
            End If

        End Get
    End Property

    Public ReadOnly Property ActivitySection_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivitySection_Archive))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' Read mode shows the flag even when it is False, unlike the text
                            ' columns, which hide when blank.
                            Return True

                    End Select
            End Select
        End Get
    End Property

#End Region

#Region " ActivityLevel - LKActivityLevelViewModel "

    ''' <summary>
    ''' Uses the same resolve-and-cache pattern as the activity section, matching the ActivityLevel
    ''' key against the ActivityLevelLK list.
    ''' </summary>
    Public Property ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
        Get
            ' An unset level key short-circuits to Nothing, so every ActivityLevel_* column reads
            ' as empty.
            If ActivityLevel IsNot Nothing Then
                If ActivityLevelLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached level row is kept until ActivityLevel changes. A key with no
                    ' match leaves the cache empty, and each later read repeats the scan.
                    If m_ActivityLevel_ActivityLevelLK Is Nothing OrElse m_ActivityLevel_ActivityLevelLK.ID <> ActivityLevel Then
                        m_ActivityLevel_ActivityLevelLK = Nothing
                        For Each _ActivityLevelLK As LKActivityLevelViewModel In ActivityLevelLK
                            Dim lActivityLevelLK = DirectCast(_ActivityLevelLK, LKActivityLevelViewModel)
                            If lActivityLevelLK.ID = ActivityLevel Then
                                m_ActivityLevel_ActivityLevelLK = lActivityLevelLK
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
            ' As with the section, assigning Nothing clears only the cache; the ActivityLevel key
            ' keeps its value.
            m_ActivityLevel_ActivityLevelLK = value
            ' The key and Modified change only for a different row or for an unset key.
            If m_ActivityLevel_ActivityLevelLK IsNot Nothing AndAlso (ActivityLevel <> m_ActivityLevel_ActivityLevelLK.ID OrElse ActivityLevel Is Nothing) Then
                ActivityLevel = m_ActivityLevel_ActivityLevelLK.ID
                Me.Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityLevel_DisplayName As String
        Get

            If Bootstrapper.isDesignMode Then Return "(DisplayName)"

            ' DisplayName, like the other level columns, depends entirely on
            ' ActivityLevel_ActivityLevelLK resolving.
            Return If(ActivityLevel_ActivityLevelLK Is Nothing, Nothing, (ActivityLevel_ActivityLevelLK.DisplayName))

        End Get
    End Property

    <VSEditor("tblActivityLevel", "ActivityLevelDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc As String
        Get

            If Bootstrapper.isDesignMode Then Return "(ActivityLevelDsc Value)"

            Return If(ActivityLevel_ActivityLevelLK Is Nothing, Nothing, (ActivityLevel_ActivityLevelLK.ActivityLevelDsc))

        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(ActivityLevel_ActivityLevelDsc), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("ActivityLevelDsc", "Activity Level")
            End If

        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityLevel_ActivityLevelDsc))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' Read mode hides a blank level description, including the case where
                            ' no level row resolves.
                            Return ActivityLevel_ActivityLevelDsc <> ""

                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblActivityLevel", "Archive")>
    Public ReadOnly Property ActivityLevel_Archive As Boolean
        Get

            ' Both design mode and a missing row give False for the level's archive flag.
            If Bootstrapper.isDesignMode Then Return Nothing

            Return If(ActivityLevel_ActivityLevelLK Is Nothing, Nothing, (ActivityLevel_ActivityLevelLK.Archive))

        End Get
    End Property

    Public ReadOnly Property ActivityLevel_Archive_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(ActivityLevel_Archive), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("Archive", "Archive")
            End If

        End Get
    End Property

    Public ReadOnly Property ActivityLevel_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityLevel_Archive))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            Return True

                    End Select
            End Select
        End Get
    End Property

#End Region

#Region " ServiceType - LKServiceTypeViewModel "

    ''' <summary>
    ''' Unlike the two lookups above, this getter does not test the ServiceType key before scanning.
    ''' Only a missing ServiceTypeLK list short-circuits to Nothing.
    ''' </summary>
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            If ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                ' The cached service type row is reused while its ID matches ServiceType. A key
                ' with no entry leaves the cache Nothing, and each later read scans again.
                If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                    m_ServiceType_ServiceTypeLK = Nothing
                    For Each _ServiceTypeLK As LKServiceTypeViewModel In ServiceTypeLK
                        Dim lServiceTypeLK = DirectCast(_ServiceTypeLK, LKServiceTypeViewModel)
                        If lServiceTypeLK.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = lServiceTypeLK
                            Exit For
                        End If
                    Next

                End If

                Return m_ServiceType_ServiceTypeLK
            End If
        End Get
        Set(value As LKServiceTypeViewModel)
            m_ServiceType_ServiceTypeLK = value
            ' There is no unset-key branch in this condition. The key is written and Modified
            ' raised only when the inequality itself comes out True.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                Me.Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_DisplayName As String
        Get

            If Bootstrapper.isDesignMode Then Return "(DisplayName)"

            ' Every ServiceType_* column goes through ServiceType_ServiceTypeLK, so each read may
            ' cost a scan when the cache is empty.
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, (ServiceType_ServiceTypeLK.DisplayName))

        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get

            If Bootstrapper.isDesignMode Then Return "(ServiceTypeDsc Value)"

            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, (ServiceType_ServiceTypeLK.ServiceTypeDsc))

        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(ServiceType_ServiceTypeDsc), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("ServiceTypeDsc", "Service Type")
            End If

        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ServiceTypeDsc))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' Read mode hides a blank service type description.
                            Return ServiceType_ServiceTypeDsc <> ""

                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
        Get

            ' Design mode returns the Event_ category, so the formatted caption in the designer
            ' reads "Event".
            If Bootstrapper.isDesignMode Then Return CByte(ServiceTypeCategoriesEnum.Event_)

            ' When no service type row resolves, Nothing converts to 0 for the Byte result.
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, (ServiceType_ServiceTypeLK.ServiceTypeCategory))

        End Get
    End Property

    ''' <summary>
    ''' Turns the numeric category into a human-readable caption for display.
    ''' </summary>
    Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
        Get
            Dim lServiceType_ServiceTypeCategory_Formatted As String = ""


            ' A user formatter can override the caption; when the hook reports True, its ByRef
            ' output is returned as is.
            If UserGetFormattedValue(NameOf(ServiceType_ServiceTypeCategory), lServiceType_ServiceTypeCategory_Formatted) Then

                Return lServiceType_ServiceTypeCategory_Formatted
            Else
                ' Each enum member is converted to Byte to match the property's type. The captions
                ' do not always echo the member names: Membership shows "Group Membership" and
                ' IExams shows "Exams Sessions".
                Select Case ServiceType_ServiceTypeCategory

                    Case CByte(ServiceTypeCategoriesEnum.CentreDirectTuition)
                        Return "Centre Direct Tuition"

                    Case CByte(ServiceTypeCategoriesEnum.IndirectTuition)
                        Return "Indirect Tuition"

                    Case CByte(ServiceTypeCategoriesEnum.Event_)
                        Return "Event"

                    Case CByte(ServiceTypeCategoriesEnum.SchoolDirectTuition)
                        Return "School Direct Tuition"

                    Case CByte(ServiceTypeCategoriesEnum.Membership)
                        Return "Group Membership"

                    Case CByte(ServiceTypeCategoriesEnum.Audition)
                        Return "Audition"

                    Case CByte(ServiceTypeCategoriesEnum.Hire)
                        Return "Hire"

                    Case CByte(ServiceTypeCategoriesEnum.IExams)
                        Return "Exams Sessions"

                    Case CByte(ServiceTypeCategoriesEnum.Pupil1to1Tuition)
                        Return "Pupil 1 to 1 Tuition"

                    Case CByte(ServiceTypeCategoriesEnum.Study)
                        Return "Study"

                    ' A value outside the listed categories gives an empty caption rather than an
                    ' error.
                    Case Else
                        Return ""

                End Select
            End If

        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(ServiceType_ServiceTypeCategory), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                ' This label applies to the raw category property; the formatted caption has no
                ' label of its own.
                Return GetTextString("ServiceTypeCategory", "Service Type Category")
            End If

        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ServiceTypeCategory))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' The category is a number, so Read mode shows it regardless of value.
                            Return True

                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As System.Nullable(Of System.Guid)
        Get

            ' Design mode returns a Guid parsed from a fixed literal so that the designer sees a
            ' Department that is present.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The Nullable(Of Guid) stays Nothing when no service type row resolves, and the
            ' Read-mode rule below relies on that.
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, (ServiceType_ServiceTypeLK.Department))

        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(ServiceType_Department), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("Department", "Department")
            End If

        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_Department))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' Department has no text to test, so Read mode shows it only when a
                            ' Guid is present.
                            Return ServiceType_Department IsNot Nothing

                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=255)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get

            If Bootstrapper.isDesignMode Then Return "(TermsAndConditionsURL Value)"

            ' The URL is passed through as stored; nothing here checks its form.
            Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, (ServiceType_ServiceTypeLK.TermsAndConditionsURL))

        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(ServiceType_TermsAndConditionsURL), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If

        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_TermsAndConditionsURL))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' Read mode hides a blank terms-and-conditions URL.
                            Return ServiceType_TermsAndConditionsURL <> ""

                    End Select
            End Select
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " Child Record Collections "

#Region " 1:1 (many) CentreLK records list "

    ''' <summary>
    ''' Caption for the centre's first address line, using the same hook-then-text-key order with
    ''' the "AddressLine1" key.
    ''' </summary>
    Public ReadOnly Property CentreID_AddressLine1_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(CentreID_AddressLine1), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("AddressLine1", "Address Line 1")
            End If

        End Get
    End Property

    Public ReadOnly Property CentreID_AddressLine1_Visible As Boolean
        Get
            ' Visibility of the first address line is keyed by NameOf(CentreID_AddressLine1), so
            ' the hook sees the same name as the value property.
            Select Case UserCodeCheckVisibility(NameOf(CentreID_AddressLine1))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' Read mode hides a blank first address line.
                            Return CentreID_AddressLine1 <> ""

                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The address columns are attributed to tblContact while CentreID_Archive is attributed to
    ''' tblCentre, yet all of them read from the same CentreID_CentreLK row.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property CentreID_AddressLine2 As String
        Get

            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"

            ' Reads through CentreID_CentreLK; when no centre row resolves, the value is Nothing.
            Return If(CentreID_CentreLK Is Nothing, Nothing, (CentreID_CentreLK.AddressLine2))

        End Get
    End Property

    Public ReadOnly Property CentreID_AddressLine2_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(CentreID_AddressLine2), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("AddressLine2", "Address Line 2")
            End If

        End Get
    End Property

    Public ReadOnly Property CentreID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CentreID_AddressLine2))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' Read mode hides a blank second address line, which is often unused.
                            Return CentreID_AddressLine2 <> ""

                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property CentreID_Town As String
        Get

            If Bootstrapper.isDesignMode Then Return "(Town Value)"

            ' As with the other centre columns, an unresolved centre gives Nothing.
            Return If(CentreID_CentreLK Is Nothing, Nothing, (CentreID_CentreLK.Town))

        End Get
    End Property

    Public ReadOnly Property CentreID_Town_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(CentreID_Town), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("Town", "Town")
            End If

        End Get
    End Property

    Public ReadOnly Property CentreID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CentreID_Town))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' Read mode hides a blank town.
                            Return CentreID_Town <> ""

                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property CentreID_County As String
        Get

            If Bootstrapper.isDesignMode Then Return "(County Value)"

            Return If(CentreID_CentreLK Is Nothing, Nothing, (CentreID_CentreLK.County))

        End Get
    End Property

    Public ReadOnly Property CentreID_County_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(CentreID_County), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("County", "County")
            End If

        End Get
    End Property

    Public ReadOnly Property CentreID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CentreID_County))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' Read mode hides a blank county.
                            Return CentreID_County <> ""

                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property CentreID_PostCode As String
        Get

            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"

            ' The post code is passed through as stored, with no reformatting here.
            Return If(CentreID_CentreLK Is Nothing, Nothing, (CentreID_CentreLK.PostCode))

        End Get
    End Property

    Public ReadOnly Property CentreID_PostCode_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(CentreID_PostCode), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                ' Uses the "PostCode" text key, with "Post Code" as the default wording.
                Return GetTextString("PostCode", "Post Code")
            End If

        End Get
    End Property

    Public ReadOnly Property CentreID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CentreID_PostCode))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' Read mode hides a blank post code.
                            Return CentreID_PostCode <> ""

                    End Select
            End Select
        End Get
    End Property

    <VSEditor("tblCentre", "Archive")>
    Public ReadOnly Property CentreID_Archive As Boolean
        Get

            ' Design mode and a missing centre row both read as not archived.
            If Bootstrapper.isDesignMode Then Return Nothing

            Return If(CentreID_CentreLK Is Nothing, Nothing, (CentreID_CentreLK.Archive))

        End Get
    End Property

    Public ReadOnly Property CentreID_Archive_Label As String
        Get
            Dim _PropertyDesc As String = ""

            If Me.UserGetLabelDsc(NameOf(CentreID_Archive), _PropertyDesc) Then
                Return _PropertyDesc
            Else
                Return GetTextString("Archive", "Archive")
            End If

        End Get
    End Property

    Public ReadOnly Property CentreID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(CentreID_Archive))

                Case CheckVisibilityEnum.False
                    Return False

                Case CheckVisibilityEnum.True
                    Return True

                Case CheckVisibilityEnum.Check
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            Return True

                        Case ViewModeEnum.Read
                            ' The centre's archive flag, like the other flags, is shown in both
                            ' modes whenever the hook answers Check.
                            Return True

                    End Select
            End Select
        End Get
    End Property

#End Region


#End Region

End Class
