Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports CoreTortenixComponentEnums = Tortenix.Core.ViewModels.TortenixCoreEnums
Imports TortenixCoreEnums = Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.Bootstrapper
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "Public Properties"

#Region "Remission Property Group"
    ''' <summary>
    ''' Displays the value specified for this field.
    ''' <para>
    ''' When a value is specified for the parent field <see cref="Property:Remission" />, this field can be used to display values inherited from that parent. 
    ''' </para>
    ''' <para>
    ''' This field is a look-up field, which means the source data comes from a reference record or set of records.
    ''' </para>
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="Property:List.CustomerRemissionLK" />
    ''' <seealso cref="Property:Remission" />
    ''' </remarks>
    Public Property Remission_RemissionLK As LKRemissionViewModel
        Get
            ' Resolves the lookup record for the Remission key. With no key there is nothing to
            ' resolve, so every Remission_ property below reports its empty value.
            If Not Remission.HasValue() Then
                Return Nothing
            End If

            Dim i As LKRemissionViewModel

            ' This is an exact type match, so a subclass of RemissionViewModel does not take this
            ' branch. When it matches, the parent's own lookup is returned directly and the cached
            ' field below is neither read nor updated.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(RemissionViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel
            Else
                ' When attached to a collection, only the collection's lookup list is searched. If
                ' that list has not been loaded the result is Nothing, even if this view model has
                ' its own RemissionLK list.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then
                    Return Nothing
                End If

                ' Standalone view models search their own list instead, so they need RemissionLK
                ' loaded before this returns anything.
                If ParentCollection Is Nothing AndAlso RemissionLK Is Nothing Then
                    Return Nothing
                End If
            End If

            ' The cached record is reused while its ID still equals Remission, which avoids a scan
            ' on every property read. A change of key forces a fresh search.
            If m_Remission_RemissionLK Is Nothing OrElse m_Remission_RemissionLK.ID <> Remission Then
                ' This is a linear scan and the first matching ID wins. If the list has duplicate
                ' IDs, later entries are never returned. The cache is only overwritten when a
                ' match is found.
                If ParentCollection IsNot Nothing Then
                    For Each i In ParentCollection.RemissionLK
                        If i.ID = Remission Then
                            m_Remission_RemissionLK = i
                            Exit For
                        End If
                    Next
                Else
                    For Each i In RemissionLK
                        If i.ID = Remission Then
                            m_Remission_RemissionLK = i
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_Remission_RemissionLK
        End Get
        Set
            ' The record is stored before the key is compared, so a later get with the same key
            ' returns exactly this instance.
            m_Remission_RemissionLK = Value

            ' Assigning Nothing clears the cached record but leaves Remission unchanged. The next
            ' get searches the list again for the old key.
            If m_Remission_RemissionLK Is Nothing Then Exit Property

            ' The key is written and the record flagged as modified only when the ID actually
            ' differs. Reassigning the same record leaves the modified state as it is.
            If Remission Is Nothing OrElse Remission <> m_Remission_RemissionLK.ID Then
                Remission = m_Remission_RemissionLK.ID
                ' When Attached, the change is recorded on the parent collection rather than on
                ' this item. This relies on ParentCollection being set, because it is dereferenced
                ' without a check.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If

        End Set
    End Property

    Public ReadOnly Property Remission_DisplayName As String
        Get
            ' Design mode returns a fixed placeholder, so designers can render the field without a
            ' lookup list.
            If IsDesignMode Then Return "(DisplayName)"

            ' Reading Remission_RemissionLK runs the full resolution above, so each dependent
            ' property repeats the key and collection checks.
            Dim l = Remission_RemissionLK
            If l Is Nothing Then Return Nothing

            Return l.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Displays the value specified for this field.
    ''' <para>
    ''' When a value is specified for the parent field <see cref="Property:Remission" />, this field can be used to display values inherited from that parent. 
    ''' </para>
    ''' <para>
    ''' This field is a look-up field, which means the source data comes from a reference record or set of records.
    ''' </para>
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="Property:List.CustomerRemissionLK" />
    ''' <seealso cref="Property:Remission" />
    ''' </remarks>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property Remission_RemissionDsc As String
        Get
            If IsDesignMode Then Return "(RemissionDsc Value)"

            Dim l = Remission_RemissionLK
            If l Is Nothing Then Return Nothing

            Return l.RemissionDsc
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim i As String = ""
            ' A user-supplied label takes precedence. The language lookup is used only when
            ' UserGetLabelDsc returns False.
            If Not UserGetLabelDsc("Remission_RemissionDsc", i) Then
                i = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            ' The user visibility hook decides first. Only UseDefault applies the built-in rule:
            ' in view-only mode an empty value is hidden, and in every other mode the field is
            ' shown.
            Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = CoreTortenixComponentEnums.ViewModeEnum.ViewOnly Then
                        ' In Visual Basic, comparing a Nothing string with "" is True, so a
                        ' missing description or a missing lookup record hides the field just as
                        ' an empty one does.
                        If Remission_RemissionDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Any result other than the three known values hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Displays the value specified for this field.
    ''' <para>
    ''' When a value is specified for the parent field <see cref="Property:Remission" />, this field can be used to display values inherited from that parent. 
    ''' </para>
    ''' <para>
    ''' This field is a look-up field, which means the source data comes from a reference record or set of records.
    ''' </para>
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="Property:List.CustomerRemissionLK" />
    ''' <seealso cref="Property:Remission" />
    ''' </remarks>
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property Remission_RemissionFullDsc As String
        Get
            If IsDesignMode Then Return "(RemissionFullDsc Value)"

            Dim l = Remission_RemissionLK
            If l Is Nothing Then Return Nothing

            Return l.RemissionFullDsc
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Label As String
        Get
            Dim i As String = ""
            If Not UserGetLabelDsc("Remission_RemissionFullDsc", i) Then
                i = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = CoreTortenixComponentEnums.ViewModeEnum.ViewOnly Then
                        If Remission_RemissionFullDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Displays the value specified for this field.
    ''' <para>
    ''' When a value is specified for the parent field <see cref="Property:Remission" />, this field can be used to display values inherited from that parent. 
    ''' </para>
    ''' <para>
    ''' This field is a look-up field, which means the source data comes from a reference record or set of records.
    ''' </para>
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="Property:List.CustomerRemissionLK" />
    ''' <seealso cref="Property:Remission" />
    ''' </remarks>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType As String
        Get
            If IsDesignMode Then Return "P"

            Dim l = Remission_RemissionLK
            If l Is Nothing Then Return Nothing

            Return l.RemissionType
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim s As String = ""
            ' A user-formatted value replaces the built-in text entirely, including the mapping of
            ' the type codes below.
            If Not UserGetFormattedValue("Remission_RemissionType", s) Then
                ' With no lookup record the type is Nothing, so the formatted text is empty rather
                ' than Nothing.
                If Remission_RemissionType Is Nothing Then Return ""
                Select Case Remission_RemissionType
                Case "P"
                    s = "Percentage Remission"
                    Exit Select
                Case "V"
                    s = "Value Remission"
                    Exit Select
                ' Only "P" and "V" have text. Any other code, including lowercase, formats as
                ' empty.
                Case Else
                    s = ""
                    Exit Select
                End Select
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim i As String = ""
            If Not UserGetLabelDsc("Remission_RemissionType", i) Then
                i = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = CoreTortenixComponentEnums.ViewModeEnum.ViewOnly Then
                        If Remission_RemissionType = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible As Boolean
        Get
            ' The per-option visibility has no data-dependent default. Under UseDefault it is
            ' always shown, whatever the remission type and view mode.
            Select Case UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Displays the value specified for this field.
    ''' <para>
    ''' When a value is specified for the parent field <see cref="Property:Remission" />, this field can be used to display values inherited from that parent. 
    ''' </para>
    ''' <para>
    ''' This field is a look-up field, which means the source data comes from a reference record or set of records.
    ''' </para>
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="Property:List.CustomerRemissionLK" />
    ''' <seealso cref="Property:Remission" />
    ''' </remarks>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue As Single
        Get
            If IsDesignMode Then Return 1

            Dim l = Remission_RemissionLK
            ' Returning Nothing from a Single property yields 0. A missing lookup record therefore
            ' cannot be told apart from a remission value of zero.
            If l Is Nothing Then Return Nothing

            Return l.RemissionValue
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim s As String = ""
            ' The empty format specifier gives the general numeric format in the current culture.
            ' For example, 12.5 becomes "12.5", or "12,5" where the culture uses a comma
            ' separator. No percent or currency sign is added for either remission type.
            If Not UserGetFormattedValue("Remission_RemissionValue", s) Then s = String.Format("{0:}", Remission_RemissionValue)
            Return s
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim i As String = ""
            If Not UserGetLabelDsc("Remission_RemissionValue", i) Then
                i = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = CoreTortenixComponentEnums.ViewModeEnum.ViewOnly Then
                        ' Because a missing record reads as 0, view-only mode hides the value both
                        ' when there is no remission and when its value is zero.
                        If Remission_RemissionValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Displays the value specified for this field.
    ''' <para>
    ''' When a value is specified for the parent field <see cref="Property:Remission" />, this field can be used to display values inherited from that parent. 
    ''' </para>
    ''' <para>
    ''' This field is a look-up field, which means the source data comes from a reference record or set of records.
    ''' </para>
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="Property:List.CustomerRemissionLK" />
    ''' <seealso cref="Property:Remission" />
    ''' </remarks>
    <VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property Remission_AvailableOnline As Boolean
        Get
            If IsDesignMode Then Return False

            Dim l = Remission_RemissionLK
            ' Returning Nothing from a Boolean property yields False, so a missing lookup record
            ' reads the same as "not available online".
            If l Is Nothing Then Return Nothing

            Return l.AvailableOnline
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableOnline_Label As String
        Get
            Dim i As String = ""
            If Not UserGetLabelDsc("Remission_AvailableOnline", i) Then
                i = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableOnline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableOnline")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Dim i = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Displays the value specified for this field.
    ''' <para>
    ''' When a value is specified for the parent field <see cref="Property:Remission" />, this field can be used to display values inherited from that parent. 
    ''' </para>
    ''' <para>
    ''' This field is a look-up field, which means the source data comes from a reference record or set of records.
    ''' </para>
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="Property:List.CustomerRemissionLK" />
    ''' <seealso cref="Property:Remission" />
    ''' </remarks>
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")>
    Public ReadOnly Property Remission_AvailableForSchoolsPortal As Boolean
        Get
            If IsDesignMode Then Return False

            Dim l = Remission_RemissionLK
            ' As above, a missing record reads as False.
            If l Is Nothing Then Return Nothing

            Return l.AvailableForSchoolsPortal
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Label As String
        Get
            Dim i As String = ""
            If Not UserGetLabelDsc("Remission_AvailableForSchoolsPortal", i) Then
                i = XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", "Available For Schools Portal")
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property Remission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_AvailableForSchoolsPortal")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Dim i = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Displays the value specified for this field.
    ''' <para>
    ''' When a value is specified for the parent field <see cref="Property:Remission" />, this field can be used to display values inherited from that parent. 
    ''' </para>
    ''' <para>
    ''' This field is a look-up field, which means the source data comes from a reference record or set of records.
    ''' </para>
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="Property:List.CustomerRemissionLK" />
    ''' <seealso cref="Property:Remission" />
    ''' </remarks>
    <VSEditor("tblRemission", "RequestEvidence")>
    Public ReadOnly Property Remission_RequestEvidence As Boolean
        Get
            If IsDesignMode Then Return False

            Dim l = Remission_RemissionLK
            ' As above, a missing record reads as False.
            If l Is Nothing Then Return Nothing

            Return l.RequestEvidence
        End Get
    End Property

    Public ReadOnly Property Remission_RequestEvidence_Label As String
        Get
            Dim i As String = ""
            If Not UserGetLabelDsc("Remission_RequestEvidence", i) Then
                i = XperiosLanguage.GetLanguageString("RequestEvidence", "Request Evidence")
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property Remission_RequestEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RequestEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Dim i = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Displays the value specified for this field.
    ''' <para>
    ''' When a value is specified for the parent field <see cref="Property:Remission" />, this field can be used to display values inherited from that parent. 
    ''' </para>
    ''' <para>
    ''' This field is a look-up field, which means the source data comes from a reference record or set of records.
    ''' </para>
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="Property:List.CustomerRemissionLK" />
    ''' <seealso cref="Property:Remission" />
    ''' </remarks>
    <VSEditor("tblRemission", "Funding")>
    Public ReadOnly Property Remission_Funding As Nullable(Of Guid)
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim l = Remission_RemissionLK
            ' Funding is nullable, so a missing record stays Nothing and is distinguishable from
            ' any set value.
            If l Is Nothing Then Return Nothing

            Return l.Funding
        End Get
    End Property

    Public ReadOnly Property Remission_Funding_Label As String
        Get
            Dim i As String = ""
            If Not UserGetLabelDsc("Remission_Funding", i) Then
                i = XperiosLanguage.GetLanguageString("Funding", "Funding")
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property Remission_Funding_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_Funding")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = CoreTortenixComponentEnums.ViewModeEnum.ViewOnly Then
                        ' For a nullable value, only Nothing hides the field in view-only mode.
                        If Remission_Funding Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Displays the value specified for this field.
    ''' <para>
    ''' When a value is specified for the parent field <see cref="Property:Remission" />, this field can be used to display values inherited from that parent. 
    ''' </para>
    ''' <para>
    ''' This field is a look-up field, which means the source data comes from a reference record or set of records.
    ''' </para>
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="Property:List.CustomerRemissionLK" />
    ''' <seealso cref="Property:Remission" />
    ''' </remarks>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup As Integer
        Get
            If IsDesignMode Then Return 1

            Dim l = Remission_RemissionLK
            ' Returning Nothing from an Integer property yields 0, which means no category flags
            ' are set.
            If l Is Nothing Then Return Nothing

            Return l.ServiceTypeCategoryGroup
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim s As String = ""
            ' The group is a bit set, and each set flag adds a name joined by " And ". Names
            ' appear in the order of these checks, not in numeric order. For example, 130 (128 +
            ' 2) gives "Exams And School Tuition", and 17 (1 + 16) gives "Centre Tuition And
            ' Resource Hire". Zero gives "". Bits other than 1, 2, 4, 8, 16, 32, 64, 128 and 256
            ' add no text.
            If Not UserGetFormattedValue("Remission_ServiceTypeCategoryGroup", s) Then
                ' A user-formatted value replaces the whole flag-based text.
                If (Remission_ServiceTypeCategoryGroup And 1) <> 0 Then
                    If s <> "" Then s &= " And "
                    s &= "Centre Tuition"
                End If
                If (Remission_ServiceTypeCategoryGroup And 128) <> 0 Then
                    If s <> "" Then s &= " And "
                    s &= "Exams"
                End If
                If (Remission_ServiceTypeCategoryGroup And 16) <> 0 Then
                    If s <> "" Then s &= " And "
                    s &= "Resource Hire"
                End If
                If (Remission_ServiceTypeCategoryGroup And 2) <> 0 Then
                    If s <> "" Then s &= " And "
                    s &= "School Tuition"
                End If
                If (Remission_ServiceTypeCategoryGroup And 256) <> 0 Then
                    If s <> "" Then s &= " And "
                    s &= "Studies"
                End If
                If (Remission_ServiceTypeCategoryGroup And 32) <> 0 Then
                    If s <> "" Then s &= " And "
                    s &= "Auditions"
                End If
                If (Remission_ServiceTypeCategoryGroup And 4) <> 0 Then
                    If s <> "" Then s &= " And "
                    s &= "HomeTuition"
                End If
                If (Remission_ServiceTypeCategoryGroup And 64) <> 0 Then
                    If s <> "" Then s &= " And "
                    s &= "Events"
                End If
                If (Remission_ServiceTypeCategoryGroup And 8) <> 0 Then
                    If s <> "" Then s &= " And "
                    s &= "Group Membership"
                End If
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim i As String = ""
            If Not UserGetLabelDsc("Remission_ServiceTypeCategoryGroup", i) Then
                i = XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", "Service Type Category Group")
            End If

            Return i
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = CoreTortenixComponentEnums.ViewModeEnum.ViewOnly Then
                        ' In view-only mode the group is hidden when no flags are set, which
                        ' includes a missing lookup record.
                        If Remission_ServiceTypeCategoryGroup = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each category option is controlled only by the user hook. Under UseDefault it is shown
    ''' whether or not its flag is set in the group.
    ''' </summary>
    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_CentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Exams")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_ResourceHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_SchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Studies")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Auditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_HomeTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_Events")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_ServiceTypeCategoryGroup_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Displays the value specified for this field.
    ''' <para>
    ''' When a value is specified for the parent field <see cref="Property:Remission" />, this field can be used to display values inherited from that parent. 
    ''' </para>
    ''' <para>
    ''' This field is a look-up field, which means the source data comes from a reference record or set of records.
    ''' </para>
    ''' </summary>
    ''' <remarks>
    ''' <seealso cref="Property:List.CustomerRemissionLK" />
    ''' <seealso cref="Property:Remission" />
    ''' </remarks>
    <VSEditor("tblRemission", "ServiceType")>
    Public ReadOnly Property Remission_ServiceType As Nullable(Of Guid)
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim l = Remission_RemissionLK
            ' ServiceType is nullable, so a missing record is returned as Nothing rather than a
            ' default Guid.
            If l Is Nothing Then Return Nothing

            Return l.ServiceType
        End Get
    End Property

    Public ReadOnly Property Remission_ServiceType_Label As String
        Get
            Dim i As String = ""
            If Not UserGetLabelDsc("Remission_ServiceType", i) Then
                i = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return i
        End Get
    End Property

#End Region
#End Region

End Class
