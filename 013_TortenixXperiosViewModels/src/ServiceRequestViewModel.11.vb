' Exposes read-only fields of the record behind ResourceID_ResourceLK, plus two fields of the
' record behind ResourceGroup_ResourceGroupLK, so a view can show them next to a service request,
' each as a value, a _Label and a _Visible property. Value getters return a fixed placeholder in
' design mode, Nothing when the lookup is Nothing, and otherwise the matching lookup member.
' Labels ask UserGetLabelDsc for an override before falling back to XperiosLanguage. Visibility
' asks UserCodeCheckVisibility first and consults ViewMode only on Notspecified, where Modify may
' hide a field whose value getter comes back empty, so those rules read the lookup through the
' value getters.
Option Strict On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel
Imports VelneNor.SDK
Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class ServiceRequestViewModel

#Region " Columns "

#End Region ' Columns

#Region " Columns Virtuális listák "

#Region " Lokális Virtuális listák "
#End Region ' Lokális Virtuális listák

#Region " Virtuális listák "

    ''' <summary>
    ''' The attribute pairs the property with a table name and a column name, and the column name
    ''' matches the lookup member the getter returns. The type is a non-nullable System.Guid, so the
    ''' Return Nothing below yields the Guid default rather than a null, unlike the Nullable(Of
    ''' Guid) properties that follow.
    ''' </summary>
    <VSEditor("tblResource", "ResourceGroup")>
    Public ReadOnly Property ResourceID_ResourceGroup As System.Guid
        Get
            ' The design-mode test comes first, so in design mode the getter returns a parsed
            ' constant and never reads ResourceID_ResourceLK.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The lookup is read once into xData, so the Nothing test and the member read act on
            ' the same object instead of running the lookup getter twice.
            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                ' With no lookup record, Nothing is converted to the declared return type, which
                ' for System.Guid is its default value, not a null reference.
                Return Nothing
            Else
                Return xData.ResourceGroup
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label resolution has two steps. UserGetLabelDsc is asked with the same key string that the
    ''' visibility rule uses. A True result returns xName as that call left it. Only False falls
    ''' back to XperiosLanguage, keyed by the bare column name with the English text as the default.
    ''' Because both keys are string literals, renaming the property leaves them unchanged.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceGroup_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_ResourceGroup", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' This is a three-level decision. An explicit Hide or Show from UserCodeCheckVisibility wins
    ''' outright. Notspecified defers to ViewMode, and any other enum value hides the field. For
    ''' this non-nullable Guid, every ViewMode case, Case Else included, returns True, so the field
    ''' shows unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Each mode has its own Case even though all of them return True here. A rule
                    ' for one mode belongs in that mode's Case, and Case Else covers any mode not
                    ' listed.
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
                            Return True
                        Case Else
                            Return True
                    End Select

                ' This is reached only for a CheckVisibilityEnum value other than Hide, Show or
                ' Notspecified, and such a value hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is Nullable(Of Guid), so a missing lookup or a missing ResourceType member gives a real
    ''' null here. ResourceID_ResourceType_Visible relies on that null to hide the field in Modify
    ''' mode.
    ''' </summary>
    <VSEditor("tblResource", "ResourceType")>
    Public ReadOnly Property ResourceID_ResourceType As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                ' Here Nothing stays a null because the return type is nullable; contrast
                ' ResourceID_ResourceGroup, where Nothing becomes a Guid value.
                Return Nothing
            Else
                Return xData.ResourceType
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "ResourceType" with the default "Resource Type".
    ''' ResourceID_ResourceTypeDsc_Label uses the same English default under the key
    ''' "ResourceTypeDsc", so the two fields share a caption unless their keys are translated
    ''' differently.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceType_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_ResourceType", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the resource type follows the same three-level order, but Modify adds a value
    ''' test, so whether the field shows in Modify depends on the data loaded into
    ''' ResourceID_ResourceLK.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' In Modify the field shows only when the value getter returns a Guid.
                            ' With no resource lookup, or with one whose ResourceType is null, the
                            ' getter yields Nothing and this returns False. In design mode the
                            ' placeholder passes the test.
                            If Me.ResourceID_ResourceType Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' This has the same shape as ResourceID_ResourceType: nullable, and null whenever
    ''' ResourceID_ResourceLK is Nothing or its ResourceLocation member is Nothing.
    ''' </summary>
    <VSEditor("tblResource", "ResourceLocation")>
    Public ReadOnly Property ResourceID_ResourceLocation As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                Return Nothing
            Else
                Return xData.ResourceLocation
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "ResourceLocation" with the default "Resource Location". The user
    ''' override is looked up under "ResourceID_ResourceLocation", the same string the visibility
    ''' rule passes.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceLocation_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_ResourceLocation", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("ResourceLocation", "Resource Location")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' The location follows the same three-level visibility order. Hide or Show from user code
    ''' overrides the Modify value test below.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceLocation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_ResourceLocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' A resource without a location hides this field in Modify only. New,
                            ' CopyNew, List, Details, Cancel and any other mode still show it,
                            ' even when the value is null.
                            If Me.ResourceID_ResourceLocation Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' Terem
    ''' </summary>
    <VSEditor("tblResource", "LocationSection", MaxLength:=30)>
    Public ReadOnly Property ResourceID_LocationSection As String
        Get
            ' In design mode a fixed sample string is returned instead of reading the lookup.
            ' Outside design mode the getter passes the lookup string through without checking the
            ' MaxLength given on the attribute.
            If Bootstrapper.IsDesignMode Then
                Return "(LocationSection Value)"
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                ' A String property returns a true null here. The Modify test in
                ' ResourceID_LocationSection_Visible still treats that null as empty.
                Return Nothing
            Else
                Return xData.LocationSection
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "LocationSection" with the default "Location Section". The override key
    ''' carries the ResourceID_ prefix, so an override must be registered under that full name.
    ''' </summary>
    Public ReadOnly Property ResourceID_LocationSection_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_LocationSection", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the section checks user code first and the value last. The value getter is
    ''' called only when user code answers Notspecified and the mode is Modify.
    ''' </summary>
    Public ReadOnly Property ResourceID_LocationSection_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_LocationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' VB string equality treats Nothing and "" alike, so in Modify both a
                            ' missing lookup and a blank LocationSection hide the field, while a
                            ' value such as "B2" shows it.
                            If Me.ResourceID_LocationSection = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' This is a nullable Guid read from the resource lookup's TeacherID member. It is Nothing when
    ''' there is no lookup record or when that member is Nothing.
    ''' </summary>
    <VSEditor("tblResource", "TeacherID")>
    Public ReadOnly Property ResourceID_TeacherID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                Return Nothing
            Else
                Return xData.TeacherID
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "TeacherID" with the default "Teacher ID". A True from UserGetLabelDsc
    ''' skips the language lookup entirely.
    ''' </summary>
    Public ReadOnly Property ResourceID_TeacherID_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_TeacherID", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' TeacherID follows the same three-level visibility order, and its Modify rule depends on the
    ''' value getter above.
    ''' </summary>
    Public ReadOnly Property ResourceID_TeacherID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' Is Nothing on a Nullable(Of Guid) tests for a missing value. A
                            ' resource with no teacher, or no resource lookup at all, hides the
                            ' field in Modify but not in any other mode.
                            If Me.ResourceID_TeacherID Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' This is a nullable Guid from the resource lookup's SchoolID member. As with TeacherID, a
    ''' missing lookup and a missing member both give Nothing.
    ''' </summary>
    <VSEditor("tblResource", "SchoolID")>
    Public ReadOnly Property ResourceID_SchoolID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                Return Nothing
            Else
                Return xData.SchoolID
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "SchoolID" with the default "School ID", and the override is looked up
    ''' under the prefixed name.
    ''' </summary>
    Public ReadOnly Property ResourceID_SchoolID_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_SchoolID", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' SchoolID uses the same user-code-first order. Only the Modify branch depends on the value.
    ''' </summary>
    Public ReadOnly Property ResourceID_SchoolID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' In Modify, a null SchoolID hides the field. For example, a lookup
                            ' with SchoolID set shows it and a lookup without one hides it.
                            If Me.ResourceID_SchoolID Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' Integer is a value type, so on a missing lookup Return Nothing yields 0, the same result as
    ''' a lookup whose Quantity is 0. Design mode returns 1 instead.
    ''' </summary>
    <VSEditor("tblResource", "Quantity")>
    Public ReadOnly Property ResourceID_Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                ' The 0 produced here cannot be told apart from a stored Quantity of 0 by any
                ' caller of this property.
                Return Nothing
            Else
                Return xData.Quantity
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key and the English default are both "Quantity". The override key is
    ''' "ResourceID_Quantity".
    ''' </summary>
    Public ReadOnly Property ResourceID_Quantity_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_Quantity", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' Quantity visibility checks user code first. In Modify it also depends on the quantity value,
    ''' through the Integer comparison below.
    ''' </summary>
    Public ReadOnly Property ResourceID_Quantity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' For an Integer, = Nothing compares with 0. A Quantity of 0, or no
                            ' lookup at all, hides the field in Modify, while a Quantity of 3
                            ' shows it. In design mode the getter returns 1, so the field shows.
                            If Me.ResourceID_Quantity = Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' QuantityOut follows the same rules as ResourceID_Quantity: 1 in design mode, 0 on a missing
    ''' lookup, and otherwise the lookup's QuantityOut member.
    ''' </summary>
    <VSEditor("tblResource", "QuantityOut")>
    Public ReadOnly Property ResourceID_QuantityOut As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                ' Nothing becomes 0 for the Integer return type.
                Return Nothing
            Else
                Return xData.QuantityOut
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "QuantityOut" with the default "Quantity Out".
    ''' </summary>
    Public ReadOnly Property ResourceID_QuantityOut_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_QuantityOut", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("QuantityOut", "Quantity Out")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' QuantityOut visibility checks user code first. In Modify it hides a zero value,
    ''' independently of Quantity.
    ''' </summary>
    Public ReadOnly Property ResourceID_QuantityOut_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_QuantityOut")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' The zero test makes QuantityOut independent of Quantity. A resource
                            ' with Quantity 5 and QuantityOut 0 shows Quantity but hides
                            ' QuantityOut in Modify.
                            If Me.ResourceID_QuantityOut = Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' In design mode this returns a sample string. Otherwise it returns the lookup's Accessories
    ''' text unchanged, with no check against the MaxLength of 256 on the attribute.
    ''' </summary>
    <VSEditor("tblResource", "Accessories", MaxLength:=256)>
    Public ReadOnly Property ResourceID_Accessories As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Accessories Value)"
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                ' A missing lookup gives a null string, which the Modify rule below treats the
                ' same as empty text.
                Return Nothing
            Else
                Return xData.Accessories
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key and the English default are both "Accessories".
    ''' </summary>
    Public ReadOnly Property ResourceID_Accessories_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_Accessories", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("Accessories", "Accessories")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' Accessories checks user code first, then uses the blank-string rule in Modify.
    ''' </summary>
    Public ReadOnly Property ResourceID_Accessories_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_Accessories")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' In Modify, both blank accessories text and a missing lookup hide the
                            ' field, because VB string equality treats Nothing as equal to "".
                            If Me.ResourceID_Accessories = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' This is a nullable Guid from the resource lookup's ActivityRate member, and null when either
    ''' the lookup or the member is Nothing.
    ''' </summary>
    <VSEditor("tblResource", "ActivityRate")>
    Public ReadOnly Property ResourceID_ActivityRate As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                ' This null drives the Modify rule in ResourceID_ActivityRate_Visible.
                Return Nothing
            Else
                Return xData.ActivityRate
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "ActivityRate" with the default "Activity Rate".
    ''' </summary>
    Public ReadOnly Property ResourceID_ActivityRate_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_ActivityRate", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' ActivityRate follows the same user-code-first order as the other nullable Guid fields.
    ''' </summary>
    Public ReadOnly Property ResourceID_ActivityRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' In Modify, a resource without an activity rate hides this field. All
                            ' other modes show it whatever the value.
                            If Me.ResourceID_ActivityRate Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' Kihelyezhető
    ''' </summary>
    <VSEditor("tblResource", "AvailableForHire")>
    Public ReadOnly Property ResourceID_AvailableForHire As Boolean
        Get
            ' This is a Boolean getter. Design mode returns False, a missing lookup also gives
            ' False because Nothing converts to False, and only a lookup whose AvailableForHire is
            ' True yields True.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                ' For a Boolean return type, Nothing is False, so a missing lookup reads the same
                ' as a resource not available for hire.
                Return Nothing
            Else
                Return xData.AvailableForHire
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "AvailableForHire" with the default "Available For Hire".
    ''' </summary>
    Public ReadOnly Property ResourceID_AvailableForHire_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_AvailableForHire", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("AvailableForHire", "Available For Hire")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' Unlike the string and nullable fields, Modify applies no value test here. False and True
    ''' both leave the field visible unless UserCodeCheckVisibility says Hide.
    ''' </summary>
    Public ReadOnly Property ResourceID_AvailableForHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_AvailableForHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' Eladható
    ''' </summary>
    <VSEditor("tblResource", "AvailableForSale")>
    Public ReadOnly Property ResourceID_AvailableForSale As Boolean
        Get
            ' AvailableForSale mirrors ResourceID_AvailableForHire: False in design mode and on a
            ' missing lookup, and otherwise the lookup's AvailableForSale member.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                ' Nothing converts to False here, so a missing lookup reads the same as a resource
                ' not available for sale.
                Return Nothing
            Else
                Return xData.AvailableForSale
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "AvailableForSale" with the default "Available For Sale".
    ''' </summary>
    Public ReadOnly Property ResourceID_AvailableForSale_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_AvailableForSale", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("AvailableForSale", "Available For Sale")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' Every ViewMode branch returns True, so only user code can hide this flag.
    ''' </summary>
    Public ReadOnly Property ResourceID_AvailableForSale_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_AvailableForSale")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' Neither the Archive label nor its visibility rule reads ResourceID_ResourceLK, so both give
    ''' the same answer with or without a lookup record. The fallback key and the English default
    ''' are both "Archive".
    ''' </summary>
    Public ReadOnly Property ResourceID_Archive_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_Archive", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' Archive visibility depends only on UserCodeCheckVisibility. Every ViewMode case returns True
    ''' when user code answers Notspecified.
    ''' </summary>
    Public ReadOnly Property ResourceID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' Foglalási típus kijelzett értéke
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceTypeDsc As String
        Get
            ' The attribute names tblResourceType, yet the value is read from the ResourceTypeDsc
            ' member of the same resource lookup as the other ResourceID_ fields. It returns a
            ' sample string in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceTypeDsc Value)"
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                Return Nothing
            Else
                Return xData.ResourceTypeDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "ResourceTypeDsc". Its English default, "Resource Type", is the same
    ''' text ResourceID_ResourceType_Label falls back to.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceTypeDsc_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_ResourceTypeDsc", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' ResourceTypeDsc checks user code first, then uses the blank-string rule in Modify.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' In Modify, the description is shown only when it is non-blank. A
                            ' missing lookup also hides it, because its null compares equal to "".
                            If Me.ResourceID_ResourceTypeDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' Csoportkód megjelenítése
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceGroupDsc As String
        Get
            ' This reads ResourceGroupDsc from the resource lookup. ResourceGroup_ResourceGroupDsc
            ' below reads a member of the same name from ResourceGroup_ResourceGroupLK, so the two
            ' values come from different lookups.
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                Return Nothing
            Else
                Return xData.ResourceGroupDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key "ResourceGroupDsc" is the same one ResourceGroup_ResourceGroupDsc_Label
    ''' uses. Translating that key changes both captions, while the user overrides stay separate
    ''' because their keys differ.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceGroupDsc_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_ResourceGroupDsc", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the group description checks user code first. The value is consulted only in
    ''' Modify mode.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' In Modify, a blank group description hides this field. The check
                            ' reads the resource lookup, not ResourceGroup_ResourceGroupLK.
                            If Me.ResourceID_ResourceGroupDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' Csoport kategória megjelenítése
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceCategoryDsc As String
        Get
            ' The attribute names tblResourceCategory, and the value comes from the
            ' ResourceCategoryDsc member of the resource lookup. It returns a sample string in
            ' design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceCategoryDsc Value)"
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                Return Nothing
            Else
                Return xData.ResourceCategoryDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "ResourceCategoryDsc" with the default "Resource Category".
    ''' ResourceGroup_ResourceCategory_Label uses the same English text under the key
    ''' "ResourceCategory".
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceCategoryDsc_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_ResourceCategoryDsc", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' The category description follows the same user-code-first order as the other string fields.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_ResourceCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' In Modify, a missing or blank category description hides the field.
                            ' Any other mode shows it.
                            If Me.ResourceID_ResourceCategoryDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' Csoporkategória típusa
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceID_ResourceCategoryType As String
        Get
            ' The attribute gives a MaxLength of 1. The getter returns the lookup string unchanged
            ' and does not apply that limit.
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceCategoryType Value)"
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                Return Nothing
            Else
                Return xData.ResourceCategoryType
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "ResourceCategoryType" with the default "Resource Category Type".
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceCategoryType_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_ResourceCategoryType", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' ResourceCategoryType checks user code first, then applies the Modify blank test.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceCategoryType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' In Modify, a single-character code such as "A" shows the field,
                            ' while a blank or missing value hides it.
                            If Me.ResourceID_ResourceCategoryType = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' Keresztnév 
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ResourceID_FirstName As String
        Get
            ' The attribute names tblContact, and the value is the FirstName member of the same
            ' resource lookup, so ResourceID_ResourceLK carries contact names too. It returns a
            ' sample string in design mode.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                Return Nothing
            Else
                Return xData.FirstName
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "FirstName" with the default "First Name".
    ''' </summary>
    Public ReadOnly Property ResourceID_FirstName_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_FirstName", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' FirstName visibility is judged on its own value. It is independent of LastName.
    ''' </summary>
    Public ReadOnly Property ResourceID_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' In Modify, a blank first name hides only this field. A contact with
                            ' a last name but no first name shows LastName and hides FirstName.
                            If Me.ResourceID_FirstName = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' Vezetéknév
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ResourceID_LastName As String
        Get
            ' LastName is read the same way as ResourceID_FirstName: it returns a sample string in
            ' design mode, null on a missing lookup, and otherwise the lookup's LastName member.
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            Dim xData = Me.ResourceID_ResourceLK

            If (xData Is Nothing) Then
                Return Nothing
            Else
                Return xData.LastName
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "LastName" with the default "Last Name".
    ''' </summary>
    Public ReadOnly Property ResourceID_LastName_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceID_LastName", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' LastName follows the same user-code-first order and applies the Modify blank test to the
    ''' last name alone.
    ''' </summary>
    Public ReadOnly Property ResourceID_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' VB treats Nothing as equal to "", so a missing resource lookup hides
                            ' both name fields in Modify.
                            If Me.ResourceID_LastName = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' This reads from ResourceGroup_ResourceGroupLK rather than ResourceID_ResourceLK, so its
    ''' Nothing check is independent of the resource lookup used by every ResourceID_ property.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            End If

            ' The group lookup is read once into xData, for the same reason as the resource lookup
            ' reads above.
            Dim xData = Me.ResourceGroup_ResourceGroupLK

            If (xData Is Nothing) Then
                Return Nothing
            Else
                Return xData.ResourceGroupDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' The override key is "ResourceGroup_ResourceGroupDsc", which keeps it apart from
    ''' ResourceID_ResourceGroupDsc even though both share the fallback key "ResourceGroupDsc".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceGroup_ResourceGroupDsc", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' Visibility for this group description checks user code first, then applies the Modify blank
    ''' test to the group lookup's description.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            ' In Modify, a missing group lookup or a blank description hides the
                            ' field. This result can differ from
                            ' ResourceID_ResourceGroupDsc_Visible, because that rule reads the
                            ' resource lookup.
                            If Me.ResourceGroup_ResourceGroupDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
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
    ''' This is a non-nullable Guid from the group lookup's ResourceCategory member. A missing
    ''' lookup yields the Guid default through Return Nothing, not a null.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceCategory")>
    Public ReadOnly Property ResourceGroup_ResourceCategory As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim xData = Me.ResourceGroup_ResourceGroupLK

            If (xData Is Nothing) Then
                ' Nothing converts to a Guid value here because the return type is not nullable.
                Return Nothing
            Else
                Return xData.ResourceCategory
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback key is "ResourceCategory" with the default "Resource Category".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategory_Label As String
        Get
            Dim xName = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategory", xName) = False Then
                xName = XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            End If

            Return xName
        End Get
    End Property
    ''' <summary>
    ''' The category Guid has no Modify value test, so every ViewMode shows it unless
    ''' UserCodeCheckVisibility returns Hide or a value outside the three handled ones.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroup_ResourceCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixViewModeEnum.Modify
                            Return True
                        Case TortenixViewModeEnum.[New]
                            Return True
                        Case TortenixViewModeEnum.CopyNew
                            Return True
                        Case TortenixViewModeEnum.List
                            Return True
                        Case TortenixViewModeEnum.Details
                            Return True
                        Case TortenixViewModeEnum.Cancel
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Virtuális listák

#End Region 'Columns Virtuális listák

End Class
