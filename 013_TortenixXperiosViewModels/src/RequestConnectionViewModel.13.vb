' Exposes read-only display properties for two lookup records held by the view model: the
' remission row in HireRemission_RemissionLK and the resource group row in
' ResourceGroup_ResourceGroupLK. A view can bind each column's value, its label, its visibility
' and, for some columns, formatted text. Each value property returns a fixed sample in design
' mode. Otherwise it reads the lookup's member, falling back to 0, False or Nothing when the
' lookup is Nothing. Label, formatted and visibility properties first ask the user hooks
' UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, and fall back to built-in
' defaults only when a hook declines. Default visibility depends on ViewMode, and in List mode
' several fields re-read their value property to hide themselves when it is empty.
Option Strict On

Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.IO
Imports System.Numerics
Imports System.Reflection.Metadata.Ecma335
Imports System.Runtime.InteropServices.JavaScript.JSType
Imports Tortenix.Xperios.Client.Appexlanguage
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core._____DTOMaster
Imports Tortenix.Xperios.Core.TortenixCoreApp
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models.TypeConverters

Partial Public Class RequestConnectionViewModel

#Region "Shared Models"


#Region "Models"
#Region "HireRemission"


    ''' <summary>
    ''' Visibility for a ValueRemission sub-element of RemissionType, which has no value property in
    ''' this file. The hook decides outright, and with no user rule (Notspecified) the element is
    ''' shown in every view mode. Unlike the column fields below, it never hides itself in List
    ''' mode.
    ''' </summary>
    Public ReadOnly Property HireRemission_RemissionType_ValueRemission_Visible As Boolean
        Get
            ' The key is a string literal, not NameOf, so the compiler does not check it. Renaming
            ' the property leaves user rules keyed on the old text, and they must be updated by
            ' hand.
            Select Case UserCodeCheckVisibility("HireRemission_RemissionType_ValueRemission")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value not listed above, including values added to CheckVisibilityEnum
                ' later, hides the element. Only Show and Notspecified make it visible.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The VSEditor attribute records that this property maps to the RemissionValue column of
    ''' tblRemission, so the table and column names must stay in step with the data model.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")> _
Public ReadOnly Property HireRemission_RemissionValue As Single
        Get
            ' In design mode the lookup is never read, and a fixed value of 1 is returned, so
            ' bindings render without loaded data.
            If Bootstrapper.IsDesignMode = True Then
                Return CType(1, Single)
            Else
                ' The If operator unifies the Integer literal 0 with the lookup's Single, so the
                ' whole expression is Single and Option Strict needs no cast. A missing lookup
                ' reads as 0, the same as a real zero remission, and the List-mode visibility rule
                ' below hides the field in both cases.
                Return If(HireRemission_RemissionLK Is Nothing, 0, HireRemission_RemissionLK.RemissionValue)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Display text for RemissionValue. A user formatting rule takes priority. Without one, the
    ''' number is printed as it stands.
    ''' </summary>
    Public ReadOnly Property HireRemission_RemissionValue_Formatted As String
        Get
            Dim strOut As String = ""
            ' The hook returns True when it has filled strOut, and that text is then used
            ' unchanged. On False, String.Format without a provider uses the current culture, so a
            ' value of 2.5 shows as "2.5" or "2,5" depending on the thread's locale.
            If UserGetFormattedValue(NameOf(HireRemission_RemissionValue), strOut) = False Then
                Return String.Format("{0}", HireRemission_RemissionValue)
            Else
                Return strOut
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for RemissionValue. A user label wins; otherwise the language table is asked for the
    ''' key "RemissionValue", with "Remission Value" returned as the default text.
    ''' </summary>
    Public ReadOnly Property HireRemission_RemissionValue_Label As String
        Get
            Dim label As String = ""
            ' The hook is keyed by the full prefixed property name, but the language lookup below
            ' uses the bare column name. A translation for "RemissionValue" is therefore shared by
            ' any property that asks for that key.
            If UserGetLabelDsc(NameOf(HireRemission_RemissionValue), label) = False Then
                Return XperiosLanguage.GetLanguageString("RemissionValue", _
                                                          "Remission Value")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Three-level decision. An explicit Hide or Show from the hook wins. With no user rule, the
    ''' field shows in every mode except List, where it shows only for a non-zero value.
    ''' Unrecognised hook results hide it.
    ''' </summary>
    Public ReadOnly Property HireRemission_RemissionValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireRemission_RemissionValue))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' ViewMode is converted to the enumeration here, so a ViewMode value outside
                    ' the enumeration lands in Case Else and the field is shown.
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            ' In List mode an empty remission value hides the column. For example,
                            ' a row with RemissionValue 0, or one whose lookup is Nothing, returns
                            ' False, while 12.5 returns True. Because this re-reads
                            ' HireRemission_RemissionValue, the design-mode value of 1 keeps the
                            ' field visible in design mode.
                            If HireRemission_RemissionValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the AvailableOnline column of tblRemission. It falls back to False, both in design
    ''' mode and when the remission lookup is Nothing.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableOnline")> _
Public ReadOnly Property HireRemission_AvailableOnline As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' A missing lookup is indistinguishable from a lookup whose AvailableOnline is
                ' False. Callers needing to tell them apart must test HireRemission_RemissionLK
                ' directly.
                Return If(HireRemission_RemissionLK Is Nothing, False, HireRemission_RemissionLK.AvailableOnline)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption lookup for AvailableOnline, following the same hook-then-language-table order as the
    ''' other labels.
    ''' </summary>
    Public ReadOnly Property HireRemission_AvailableOnline_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(HireRemission_AvailableOnline), label) = False Then
                Return XperiosLanguage.GetLanguageString("AvailableOnline", _
                                                          "Available Online")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no user rule, this flag is visible in every view mode. Unlike the numeric fields, it
    ''' does not hide in List mode when False, so a False flag still occupies a list column.
    ''' </summary>
    Public ReadOnly Property HireRemission_AvailableOnline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireRemission_AvailableOnline))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Every listed mode and Case Else return True, so the explicit cases change
                    ' nothing. A new view mode would also default to visible.
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Send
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
    ''' Maps to the AvailableForSchoolsPortal column of tblRemission. Design mode and a missing
    ''' lookup both give False.
    ''' </summary>
    <VSEditor("tblRemission", "AvailableForSchoolsPortal")> _
Public ReadOnly Property HireRemission_AvailableForSchoolsPortal As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(HireRemission_RemissionLK Is Nothing, False, HireRemission_RemissionLK.AvailableForSchoolsPortal)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for AvailableForSchoolsPortal, keyed in the language table by the bare column name.
    ''' </summary>
    Public ReadOnly Property HireRemission_AvailableForSchoolsPortal_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(HireRemission_AvailableForSchoolsPortal), label) = False Then
                Return XperiosLanguage.GetLanguageString("AvailableForSchoolsPortal", _
                                                          "Available For Schools Portal")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as AvailableOnline: hook first, then visible in all view modes, including List,
    ''' whatever the flag's value.
    ''' </summary>
    Public ReadOnly Property HireRemission_AvailableForSchoolsPortal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireRemission_AvailableForSchoolsPortal))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Send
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
    ''' Maps to the RequestEvidence column of tblRemission, with False for design mode or a missing
    ''' lookup.
    ''' </summary>
    <VSEditor("tblRemission", "RequestEvidence")> _
Public ReadOnly Property HireRemission_RequestEvidence As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(HireRemission_RemissionLK Is Nothing, False, HireRemission_RemissionLK.RequestEvidence)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for RequestEvidence; the default English text is used only when both the user hook
    ''' and any translation are absent.
    ''' </summary>
    Public ReadOnly Property HireRemission_RequestEvidence_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(HireRemission_RequestEvidence), label) = False Then
                Return XperiosLanguage.GetLanguageString("RequestEvidence", _
                                                          "Request Evidence")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook first. Without a user rule the flag shows in every view mode, and its value is not
    ''' consulted.
    ''' </summary>
    Public ReadOnly Property HireRemission_RequestEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireRemission_RequestEvidence))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Send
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
    ''' Nullable Guid mapped to the Funding column of tblRemission. Nothing means no lookup is
    ''' loaded, or that the lookup carries no funding.
    ''' </summary>
    <VSEditor("tblRemission", "Funding")> _
Public ReadOnly Property HireRemission_Funding As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' A constant string is parsed to a Guid, then widened to Guid?, so design mode
                ' always yields a non-null value, and the List rule below keeps the field visible
                ' there.
                Return CType(Guid.Parse("00000000-0000-0000-0000-000000000000"), Guid)
            Else
                ' When the lookup is Nothing the result is a null Guid?, which the List-mode
                ' visibility test reads as empty.
                Return If(HireRemission_RemissionLK Is Nothing, Nothing, HireRemission_RemissionLK.Funding)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for Funding; the key and the default text are both "Funding".
    ''' </summary>
    Public ReadOnly Property HireRemission_Funding_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(HireRemission_Funding), label) = False Then
                Return XperiosLanguage.GetLanguageString("Funding", _
                                                          "Funding")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no user rule, Funding is hidden only in List mode and only when the property returns
    ''' Nothing. Any non-null Guid, whatever its value, keeps it visible.
    ''' </summary>
    Public ReadOnly Property HireRemission_Funding_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireRemission_Funding))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            ' The test is Is Nothing, not a comparison with a particular Guid, so
                            ' only a null reference counts as empty here.
                            If HireRemission_Funding Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' An Integer used as a bit set of service categories from the ServiceTypeCategoryGroup column
    ''' of tblRemission. The formatted property below decodes it. Design mode returns 1, a single
    ''' set bit.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceTypeCategoryGroup")> _
Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' A missing lookup gives 0, meaning no bits set. This produces an empty formatted
                ' string and hides the field in List mode.
                Return If(HireRemission_RemissionLK Is Nothing, 0, HireRemission_RemissionLK.ServiceTypeCategoryGroup)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Turns the bit set into readable text, joining one name for each set bit with " And ". A user
    ''' formatting rule overrides the decoding entirely.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Formatted As String
        Get
            Dim strOut As String = ""
            ' Only when no user rule applies is the decoding done. The bits are tested in the
            ' fixed order written below, not in ascending numeric order, and that order decides
            ' the order of names in the output.
            If UserGetFormattedValue(NameOf(HireRemission_ServiceTypeCategoryGroup), strOut) = False Then

                ' Centre Tuition's value is 1
                If (HireRemission_ServiceTypeCategoryGroup And 1) <> 0 Then
                    ' The separator is added only once strOut already holds a name, so one set bit
                    ' gives a bare name and no leading " And ". For example, 17 (1 + 16) gives
                    ' "Centre Tuition And Resource Hire", and 130 (128 + 2) gives "Exams And
                    ' School Tuition", because Exams is tested before School Tuition.
                    strOut &= If(strOut = "", "", " And ") & "Centre Tuition"
                End If
                ' Exams' value is 128
                If (HireRemission_ServiceTypeCategoryGroup And 128) <> 0 Then
                    strOut &= If(strOut = "", "", " And ") & "Exams"
                End If
                ' Resource Hire's value is 16
                If (HireRemission_ServiceTypeCategoryGroup And 16) <> 0 Then
                    strOut &= If(strOut = "", "", " And ") & "Resource Hire"
                End If
                ' School Tuition's value is 2
                If (HireRemission_ServiceTypeCategoryGroup And 2) <> 0 Then
                    strOut &= If(strOut = "", "", " And ") & "School Tuition"
                End If
                ' Studies' value is 256
                If (HireRemission_ServiceTypeCategoryGroup And 256) <> 0 Then
                    strOut &= If(strOut = "", "", " And ") & "Studies"
                End If
                ' Auditions' value is 32
                If (HireRemission_ServiceTypeCategoryGroup And 32) <> 0 Then
                    strOut &= If(strOut = "", "", " And ") & "Auditions"
                End If
                ' HomeTuition's value is 4
                If (HireRemission_ServiceTypeCategoryGroup And 4) <> 0 Then
                    strOut &= If(strOut = "", "", " And ") & "HomeTuition"
                End If
                ' Events' value is 64
                If (HireRemission_ServiceTypeCategoryGroup And 64) <> 0 Then
                    strOut &= If(strOut = "", "", " And ") & "Events"
                End If
                ' Group Membership's value is 8
                If (HireRemission_ServiceTypeCategoryGroup And 8) <> 0 Then
                    strOut &= If(strOut = "", "", " And ") & "Group Membership"
                End If

                ' Bits not covered by the nine tests are silently ignored. A value of 0, or one
                ' with only unknown bits, returns an empty string rather than a placeholder.
                Return strOut
            Else
                ' The hook's text is returned unchanged, with no bit decoding added to it.
                Return strOut
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for ServiceTypeCategoryGroup, keyed in the language table by the bare column name.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(HireRemission_ServiceTypeCategoryGroup), label) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategoryGroup", _
                                                          "Service Type Category Group")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no user rule, the group is hidden only in List mode when no bits are set at all. For
    ''' example, 0 hides it, while 8 alone keeps it visible.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireRemission_ServiceTypeCategoryGroup))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            ' This compares the whole Integer with 0, so a value with only bits
                            ' outside the nine named categories still counts as non-empty. It
                            ' stays visible even though its formatted text is empty.
                            If HireRemission_ServiceTypeCategoryGroup = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the Centre Tuition element of the category group, keyed by a literal string.
    ''' With no user rule it is shown whether or not bit 1 is set in the value, because the value is
    ''' never read here.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_CentreTuition_Visible As Boolean
        Get
            ' The literal key must match the one used in any user visibility rule, since NameOf
            ' cannot be used for a key that names no property.
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_CentreTuition")


                Case CheckVisibilityEnum.Hide


                    Return False


                Case CheckVisibilityEnum.Show


                    Return True


                Case CheckVisibilityEnum.Notspecified


                    Return True

                Case Else

                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Exams element visibility: the hook decides, Notspecified shows it, and any other result
    ''' hides it. Bit 128 of the value plays no part.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Exams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_Exams")


                Case CheckVisibilityEnum.Hide


                    Return False


                Case CheckVisibilityEnum.Show


                    Return True


                Case CheckVisibilityEnum.Notspecified


                    Return True

                Case Else

                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Resource Hire element visibility, keyed by literal text. The default is shown, independent
    ''' of bit 16.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_ResourceHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_ResourceHire")


                Case CheckVisibilityEnum.Hide


                    Return False


                Case CheckVisibilityEnum.Show


                    Return True


                Case CheckVisibilityEnum.Notspecified


                    Return True

                Case Else

                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' School Tuition element visibility; by default it is shown regardless of whether bit 2 is
    ''' set.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_SchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_SchoolTuition")


                Case CheckVisibilityEnum.Hide


                    Return False


                Case CheckVisibilityEnum.Show


                    Return True


                Case CheckVisibilityEnum.Notspecified


                    Return True

                Case Else

                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Studies element visibility; by default it is shown regardless of bit 256.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Studies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_Studies")


                Case CheckVisibilityEnum.Hide


                    Return False


                Case CheckVisibilityEnum.Show


                    Return True


                Case CheckVisibilityEnum.Notspecified


                    Return True

                Case Else

                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Auditions element visibility; by default it is shown regardless of bit 32.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_Auditions")


                Case CheckVisibilityEnum.Hide


                    Return False


                Case CheckVisibilityEnum.Show


                    Return True


                Case CheckVisibilityEnum.Notspecified


                    Return True

                Case Else

                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' HomeTuition element visibility; by default it is shown regardless of bit 4. The key uses the
    ''' same spelling as the other element keys.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_HomeTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_HomeTuition")


                Case CheckVisibilityEnum.Hide


                    Return False


                Case CheckVisibilityEnum.Show


                    Return True


                Case CheckVisibilityEnum.Notspecified


                    Return True

                Case Else

                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Events element visibility; by default it is shown regardless of bit 64.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_Events")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Group Membership element visibility, the last of the nine category elements. By default it
    ''' is shown regardless of bit 8.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceTypeCategoryGroup_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_ServiceTypeCategoryGroup_GroupMembership")


                Case CheckVisibilityEnum.Hide


                    Return False


                Case CheckVisibilityEnum.Show


                    Return True


                Case CheckVisibilityEnum.Notspecified


                    Return True

                Case Else

                    Return False

            End Select

        End Get

    End Property


    ''' <summary>
    ''' Nullable Guid mapped to the ServiceType column of tblRemission, following the same pattern
    ''' as Funding.
    ''' </summary>
    <VSEditor("tblRemission", "ServiceType")> _
Public ReadOnly Property HireRemission_ServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' As with Funding, design mode returns a non-null Guid, so ServiceType stays
                ' visible in a List-mode design view.
                Return CType(Guid.Parse("00000000-0000-0000-0000-000000000000"), Guid)
            Else
                ' A missing lookup gives a null Guid?, and the List-mode rule hides such a value.
                Return If(HireRemission_RemissionLK Is Nothing, Nothing, HireRemission_RemissionLK.ServiceType)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for ServiceType, with "Service Type" as the fallback text.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(HireRemission_ServiceType), label) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceType", _
                                                          "Service Type")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hidden by default only in List mode when the value is Nothing. In every other mode it is
    ''' shown unless a user rule says Hide.
    ''' </summary>
    Public ReadOnly Property HireRemission_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireRemission_ServiceType))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            If HireRemission_ServiceType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Byte taken from the FromSchoolYear column of tblRemission, so its range is 0 to 255.
    ''' Design mode returns 1.
    ''' </summary>
    <VSEditor("tblRemission", "FromSchoolYear")> _
Public ReadOnly Property HireRemission_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType(1, Byte)
            Else
                ' CByte(0) is needed because a plain 0 is Integer. The If expression would then be
                ' typed Integer, and returning it from a Byte property is a narrowing conversion
                ' that Option Strict rejects. A missing lookup reads as year 0.
                Return If(HireRemission_RemissionLK Is Nothing, CByte(0), HireRemission_RemissionLK.FromSchoolYear)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for FromSchoolYear, keyed by the bare column name.
    ''' </summary>
    Public ReadOnly Property HireRemission_FromSchoolYear_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(HireRemission_FromSchoolYear), label) = False Then
                Return XperiosLanguage.GetLanguageString("FromSchoolYear", _
                                                          "From School Year")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the numeric RemissionValue, a FromSchoolYear of 0 is not hidden in List mode. Every
    ''' view mode shows it unless a user rule hides it.
    ''' </summary>
    Public ReadOnly Property HireRemission_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireRemission_FromSchoolYear))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Send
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
    ''' Upper school-year bound from the ToSchoolYear column. It is a Byte like FromSchoolYear, and
    ''' this code does not check it against the lower bound.
    ''' </summary>
    <VSEditor("tblRemission", "ToSchoolYear")> _
Public ReadOnly Property HireRemission_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType(1, Byte)
            Else
                ' CByte keeps the If expression typed as Byte under Option Strict, for the same
                ' reason as FromSchoolYear. A missing lookup gives 0.
                Return If(HireRemission_RemissionLK Is Nothing, CByte(0), HireRemission_RemissionLK.ToSchoolYear)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for ToSchoolYear, with "To School Year" as the fallback text.
    ''' </summary>
    Public ReadOnly Property HireRemission_ToSchoolYear_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(HireRemission_ToSchoolYear), label) = False Then
                Return XperiosLanguage.GetLanguageString("ToSchoolYear", _
                                                          "To School Year")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then visible in every view mode, even when the value is 0.
    ''' </summary>
    Public ReadOnly Property HireRemission_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireRemission_ToSchoolYear))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Send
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
    ''' Label for an Archive element that has no value property here. The user-hook key is therefore
    ''' a literal string, while the language key is just "Archive".
    ''' </summary>
    Public ReadOnly Property HireRemission_Archive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireRemission_Archive", label) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", _
                                                          "Archive")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Archive visibility: an explicit hook result wins, and otherwise it is shown in every view
    ''' mode. The literal key must match the text used in user rules.
    ''' </summary>
    Public ReadOnly Property HireRemission_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Send
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region


#Region "RequestHireRequestLine_ResourceGroup"
#Region "ResourceGroup"


#Region "ResourceGroupLK"


    ''' <summary>
    ''' Description column of tblResourceGroup. The attribute's MaxLength of 100 records the
    ''' column's length limit for this field.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)> _
Public ReadOnly Property ResourceGroup_ResourceGroupDsc As String
        Get
            ' In design mode a fixed sample text is returned, so the binding has visible content
            ' without a loaded lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ResourceGroupDsc Value)"
            Else
                ' A missing resource-group lookup yields a Nothing string, not an empty one.
                ' Bindings and callers must therefore tolerate Nothing.
                Return If(ResourceGroup_ResourceGroupLK Is Nothing, Nothing, ResourceGroup_ResourceGroupLK.ResourceGroupDsc)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the description. The language key is "ResourceGroupDsc", but the default English
    ''' text is "Resource Group", not a spaced-out column name.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(ResourceGroup_ResourceGroupDsc), label) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceGroupDsc", _
                                                          "Resource Group")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no user rule, the description is hidden in List mode when empty, and shown in all other
    ''' modes.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_ResourceGroupDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            ' VB's string equality treats Nothing as equal to "", so both an empty
                            ' description and a missing lookup (which returns Nothing) hide the
                            ' column in List mode.
                            If ResourceGroup_ResourceGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A non-nullable Guid from the ResourceCategory column of tblResourceGroup, so it can never be
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceCategory")> _
Public ReadOnly Property ResourceGroup_ResourceCategory As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType(Guid.Parse("00000000-0000-0000-0000-000000000000"), Guid)
            Else
                ' Because the property type is Guid, the Nothing branch becomes the default Guid
                ' value, not a null. A missing lookup therefore cannot be told apart from that
                ' default without testing ResourceGroup_ResourceGroupLK itself.
                Return If(ResourceGroup_ResourceGroupLK Is Nothing, Nothing, ResourceGroup_ResourceGroupLK.ResourceCategory)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for ResourceCategory, with "Resource Category" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategory_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(ResourceGroup_ResourceCategory), label) = False Then
                Return XperiosLanguage.GetLanguageString("ResourceCategory", _
                                                          "Resource Category")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable, so there is no empty test. With no user rule it shows in every view mode, List
    ''' included.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ResourceCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_ResourceCategory))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Send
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
    ''' Non-nullable Guid from the VATCode column. As with ResourceCategory, a missing lookup gives
    ''' the default Guid, not Nothing.
    ''' </summary>
    <VSEditor("tblResourceGroup", "VATCode")> _
Public ReadOnly Property ResourceGroup_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType(Guid.Parse("00000000-0000-0000-0000-000000000000"), Guid)
            Else
                Return If(ResourceGroup_ResourceGroupLK Is Nothing, Nothing, ResourceGroup_ResourceGroupLK.VATCode)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for VATCode; the fallback text is the unspaced "VATCode".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_VATCode_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(ResourceGroup_VATCode), label) = False Then
                Return XperiosLanguage.GetLanguageString("VATCode", _
                                                          "VATCode")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then visible in all view modes, with no List-mode empty check.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_VATCode))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Send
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
    ''' Non-nullable Guid from the LedgerCode column, with the same missing-lookup default behaviour
    ''' as VATCode.
    ''' </summary>
    <VSEditor("tblResourceGroup", "LedgerCode")> _
Public ReadOnly Property ResourceGroup_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType(Guid.Parse("00000000-0000-0000-0000-000000000000"), Guid)
            Else
                Return If(ResourceGroup_ResourceGroupLK Is Nothing, Nothing, ResourceGroup_ResourceGroupLK.LedgerCode)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for LedgerCode, with "Ledger Code" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_LedgerCode_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(ResourceGroup_LedgerCode), label) = False Then
                Return XperiosLanguage.GetLanguageString("LedgerCode", _
                                                          "Ledger Code")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then visible in all view modes. Since the value can never be Nothing, there is
    ''' nothing to hide on in List mode.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_LedgerCode))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Send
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
    ''' Unlike the other resource-group Guids this one is nullable, so it can report an absent
    ''' activity rate as Nothing.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ActivityRate")> _
Public ReadOnly Property ResourceGroup_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType(Guid.Parse("00000000-0000-0000-0000-000000000000"), Guid)
            Else
                ' A missing lookup gives a null Guid?, which the List-mode rule below treats as
                ' empty.
                Return If(ResourceGroup_ResourceGroupLK Is Nothing, Nothing, ResourceGroup_ResourceGroupLK.ActivityRate)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for ActivityRate, with "Activity Rate" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ActivityRate_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(ResourceGroup_ActivityRate), label) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRate", _
                                                          "Activity Rate")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no user rule, ActivityRate is hidden only in List mode when Nothing. In design mode the
    ''' non-null sample keeps it visible.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_ActivityRate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            ' Only a null value hides the column; any actual Guid shows it.
                            If ResourceGroup_ActivityRate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Maps to the OfferForHire column of tblResourceGroup. Design mode and a missing lookup both
    ''' read as False.
    ''' </summary>
    <VSEditor("tblResourceGroup", "OfferForHire")> _
Public ReadOnly Property ResourceGroup_OfferForHire As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' As with the other Boolean columns, False here may mean a missing lookup rather
                ' than a stored False.
                Return If(ResourceGroup_ResourceGroupLK Is Nothing, False, ResourceGroup_ResourceGroupLK.OfferForHire)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for OfferForHire, keyed by the bare column name.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_OfferForHire_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(ResourceGroup_OfferForHire), label) = False Then
                Return XperiosLanguage.GetLanguageString("OfferForHire", _
                                                          "Offer For Hire")
            Else
                Return label
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then visible in every view mode whatever the flag's value. This is the last
    ''' field in the resource-group set.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_OfferForHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceGroup_OfferForHire))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case CType(ViewMode, TortenixCoreEnums.ViewModeEnumeration)
                        Case TortenixCoreEnums.ViewModeEnumeration.View
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Edit
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Create
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnumeration.Send
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region
#End Region
#End Region
#End Region


End Class
