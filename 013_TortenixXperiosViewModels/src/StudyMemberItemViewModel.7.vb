' Supplies read-only display values for a study member item and the subsidy linked to it. Each
' field comes as a group of getters: the value itself, a _Label, a _Visible and, for some fields,
' a _Formatted text. Value getters read through StudyMember_StudyMemberLK or Subsidy_SubsidyLK
' with null-conditional access, so a missing lookup yields Nothing or a type default. In designer
' mode they return fixed values without touching either lookup. Labels and formatted text first
' ask the user hooks and fall back to XperiosLanguage or built-in formatting only when a hook
' returns False, while visibility consults UserCodeCheckVisibility before ViewMode and the field's
' data.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class StudyMemberItemViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Label text is resolved in two tiers. UserGetLabelDsc gets the first chance under the key
    ''' StudyMember_ChangeRequestDate, and only when it returns False is the language key
    ''' ChangeRequestDate looked up, with Change Request Date passed as the default text. Every
    ''' other _Label getter below repeats this shape with its own key pair.
    ''' </summary>
    Public ReadOnly Property StudyMember_ChangeRequestDate_Label As String
        Get
            ' Starting from an empty string means the getter still returns a String when the hook
            ' answers True, whatever the hook leaves in value after the call.
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_ChangeRequestDate", value) = False Then
                value = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Visibility is a three-way decision. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins regardless of data, Notspecified falls through to a rule based on ViewMode and the
    ''' value, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property StudyMember_ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ItemDetailView a date without a value hides the field. In every other
                    ' view mode the field is shown even when the date is unset.
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        If Not StudyMember_ChangeRequestDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Case Else catches enum values beyond the three handled ones and treats them as
                ' hidden, so only Show or the data rule can make the field appear.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' In design mode fixed text comes back without reading the lookup. At run time ?. yields
    ''' Nothing when StudyMember_StudyMemberLK is Nothing, so callers can receive Nothing rather
    ''' than an empty string.
    ''' </summary>
    <VSEditor("tblStudyMember", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property StudyMember_ChangeRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ChangeRequestInfo Value)"
            Else
                Return StudyMember_StudyMemberLK?.ChangeRequestInfo
            End If
        End Get
    End Property

    Public ReadOnly Property StudyMember_ChangeRequestInfo_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_ChangeRequestInfo", value) = False Then
                value = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' This follows the same Hide/Show/Notspecified order as the date above, but for text the
    ''' detail-view rule tests for an empty string instead of HasValue.
    ''' </summary>
    Public ReadOnly Property StudyMember_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        ' VB's = operator treats Nothing and "" as equal for strings, so both a
                        ' missing lookup and a blank text hide the field in detail view without a
                        ' separate null check.
                        If StudyMember_ChangeRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The property is nullable because ?. yields Nothing when the lookup is absent. The _Visible
    ''' getter relies on that through HasValue instead of comparing against a default key.
    ''' </summary>
    <VSEditor("tblStudyMember", "PreviousStudyMember")>
    Public ReadOnly Property StudyMember_PreviousStudyMember As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return StudyMember_StudyMemberLK?.PreviousStudyMember
            End If
        End Get
    End Property

    Public ReadOnly Property StudyMember_PreviousStudyMember_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_PreviousStudyMember", value) = False Then
                value = XperiosLanguage.GetLanguageString("PreviousStudyMember", "Previous Study Member")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' In detail view, HasValue is False both when the lookup object is missing and when the stored
    ''' previous member is null, and either case hides the field. Outside detail view the field
    ''' shows.
    ''' </summary>
    Public ReadOnly Property StudyMember_PreviousStudyMember_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_PreviousStudyMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        If Not StudyMember_PreviousStudyMember.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable previous member, this Guid is coalesced with If. A missing lookup
    ''' returns Guid.Empty instead of Nothing, so the non-nullable property can always be read.
    ''' </summary>
    <VSEditor("tblStudyMember", "VATCode")>
    Public ReadOnly Property StudyMember_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(StudyMember_StudyMemberLK?.VATCode, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property StudyMember_VATCode_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_VATCode", value) = False Then
                value = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches return True, so under Notspecified the field shows in every view and
    ''' its value plays no part. Only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property StudyMember_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This value is read through the same StudyMember_StudyMemberLK object as the tblStudyMember
    ''' fields, even though the editor attribute names tblStudy.
    ''' </summary>
    <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
    Public ReadOnly Property StudyMember_StudyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(StudyDsc Value)"
            Else
                Return StudyMember_StudyMemberLK?.StudyDsc
            End If
        End Get
    End Property

    Public ReadOnly Property StudyMember_StudyDsc_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_StudyDsc", value) = False Then
                ' The language key is StudyDsc, but the default text shown without a translation
                ' is Study.
                value = XperiosLanguage.GetLanguageString("StudyDsc", "Study")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' As with the other text fields, Nothing and "" both count as empty here, so the description
    ''' is hidden in detail view when the lookup is missing.
    ''' </summary>
    Public ReadOnly Property StudyMember_StudyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_StudyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        If StudyMember_StudyDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A missing lookup coalesces to Guid.Empty, as with the VAT code. The matching _Visible getter
    ''' never looks at this value.
    ''' </summary>
    <VSEditor("tblStudy", "ServiceType")>
    Public ReadOnly Property StudyMember_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(StudyMember_StudyMemberLK?.ServiceType, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property StudyMember_ServiceType_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_ServiceType", value) = False Then
                value = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified this field is shown in every view mode, since both branches of the inner
    ''' Select Case return True.
    ''' </summary>
    Public ReadOnly Property StudyMember_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This works the same way as the service type: Guid.Empty when the lookup is Nothing, and a
    ''' fixed value in design mode.
    ''' </summary>
    <VSEditor("tblStudy", "AcademicYear")>
    Public ReadOnly Property StudyMember_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(StudyMember_StudyMemberLK?.AcademicYear, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property StudyMember_AcademicYear_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_AcademicYear", value) = False Then
                value = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The value never affects visibility here. Under Notspecified the inner Select Case returns
    ''' True for ItemDetailView and for every other mode alike.
    ''' </summary>
    Public ReadOnly Property StudyMember_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The text description sits alongside the StudyMember_ServiceType key above. Both are read
    ''' from the same lookup object, so they stay consistent for one item.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property StudyMember_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                Return StudyMember_StudyMemberLK?.ServiceTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property StudyMember_ServiceTypeDsc_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_ServiceTypeDsc", value) = False Then
                ' The fallback text is the same Service Type used by
                ' StudyMember_ServiceType_Label, but the language key is ServiceTypeDsc. A
                ' translation can therefore still label the two fields differently.
                value = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' An empty or missing service type description hides this field in detail view, using the same
    ''' Nothing-equals-"" rule as the other text fields.
    ''' </summary>
    Public ReadOnly Property StudyMember_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        If StudyMember_ServiceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CByte(0) keeps the fallback a Byte, so the If result matches the Byte property rather than
    ''' relying on a narrowing conversion from an Integer literal. A missing lookup therefore reads
    ''' as 0, while design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property StudyMember_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(StudyMember_StudyMemberLK?.ServiceTypeCategory, CByte(0))
            End If
        End Get
    End Property

    Public ReadOnly Property StudyMember_ServiceTypeCategory_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_ServiceTypeCategory", value) = False Then
                value = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the category is always shown, so a 0 coming from a missing lookup is
    ''' displayed rather than hidden.
    ''' </summary>
    Public ReadOnly Property StudyMember_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This name is read through StudyMember_StudyMemberLK like the other fields, although the
    ''' editor attribute names tblContact.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property StudyMember_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return StudyMember_StudyMemberLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property StudyMember_FirstName_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_FirstName", value) = False Then
                value = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' In detail view, an empty first name or a missing lookup hides the field. In other view modes
    ''' it stays visible.
    ''' </summary>
    Public ReadOnly Property StudyMember_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        If StudyMember_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like the first name, this yields Nothing when the lookup is absent, and the _Visible getter
    ''' below then treats it as empty.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property StudyMember_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return StudyMember_StudyMemberLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property StudyMember_LastName_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_LastName", value) = False Then
                value = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' In detail view, an empty last name or a missing lookup hides the field. In other view modes
    ''' it stays visible.
    ''' </summary>
    Public ReadOnly Property StudyMember_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        If StudyMember_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A missing lookup reads as False, the same as an explicit False, so callers cannot tell the
    ''' two apart from this property.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property StudyMember_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(StudyMember_StudyMemberLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property StudyMember_BlockAllCommunication_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_BlockAllCommunication", value) = False Then
                value = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Visibility ignores the value entirely. Unless the hook says Hide, the field is shown in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property StudyMember_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute has an empty table argument here, unlike the fields above. A missing
    ''' lookup yields Decimal.Zero, and design mode yields Decimal.One.
    ''' </summary>
    <VSEditor("", "TransValue")>
    Public ReadOnly Property StudyMember_TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return Decimal.One
            Else
                Return If(StudyMember_StudyMemberLK?.TransValue, Decimal.Zero)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook may supply its own text. Otherwise the "c" format renders currency for the current
    ''' culture: for example, 1234.5 under en-US gives $1,234.50, and the Decimal.Zero fallback for
    ''' a missing lookup gives $0.00.
    ''' </summary>
    Public ReadOnly Property StudyMember_TransValue_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("StudyMember_TransValue", value) = False Then
                value = StudyMember_TransValue.ToString("c")
            Else
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property StudyMember_TransValue_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_TransValue", value) = False Then
                value = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' In detail view, a zero amount and a missing lookup both arrive as Decimal.Zero and hide the
    ''' field. A negative amount is not zero, so it still shows.
    ''' </summary>
    Public ReadOnly Property StudyMember_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        If StudyMember_TransValue = 0D Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This mirrors StudyMember_TransValue: it reads from the same lookup and returns Decimal.Zero
    ''' when that lookup is Nothing.
    ''' </summary>
    <VSEditor("", "PaidValue")>
    Public ReadOnly Property StudyMember_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return Decimal.One
            Else
                Return If(StudyMember_StudyMemberLK?.PaidValue, Decimal.Zero)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency formatting follows the current culture. For example, 250 under en-GB becomes
    ''' £250.00 unless UserGetFormattedValue returns True with its own text.
    ''' </summary>
    Public ReadOnly Property StudyMember_PaidValue_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("StudyMember_PaidValue", value) = False Then
                value = StudyMember_PaidValue.ToString("c")
            Else
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property StudyMember_PaidValue_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("StudyMember_PaidValue", value) = False Then
                value = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' A paid value of exactly zero hides the field only in detail view. Elsewhere the formatted
    ''' zero amount stays visible.
    ''' </summary>
    Public ReadOnly Property StudyMember_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        If StudyMember_PaidValue = 0D Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subsidy fields come from a separate lookup, Subsidy_SubsidyLK, which can be Nothing
    ''' independently of the study member lookup. Each subsidy value then falls back on its own.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property Subsidy_SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyDsc Value)"
            Else
                Return Subsidy_SubsidyLK?.SubsidyDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyDsc_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyDsc", value) = False Then
                ' The language key is SubsidyDsc, while the untranslated default is just Subsidy.
                value = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' In detail view a missing subsidy lookup hides this field, because its value is then Nothing,
    ''' which compares equal to "".
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        If Subsidy_SubsidyDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The long description is read the same way as the short one and is likewise Nothing when the
    ''' subsidy lookup is absent.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyFullDsc Value)"
            Else
                Return Subsidy_SubsidyLK?.SubsidyFullDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyFullDsc", value) = False Then
                value = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The long description is hidden in detail view when it is empty or missing, and is shown
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        If Subsidy_SubsidyFullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A missing subsidy lookup coalesces to Guid.Empty rather than Nothing.
    ''' </summary>
    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Subsidy_SubsidyLK?.SchoolID, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Subsidy_SchoolID", value) = False Then
                value = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' This is always shown under Notspecified, since both ViewMode branches return True and the
    ''' value is never tested.
    ''' </summary>
    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is a one-character code, limited by MaxLength 1. The formatted getter below knows only
    ''' the codes P and V.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                Return Subsidy_SubsidyLK?.SubsidyType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other _Formatted getters, the fallback branch returns directly instead of
    ''' assigning value. P maps to Percentage Subsidy, V maps to Value Subsidy, and Nothing or any
    ''' other code maps to an empty string. These texts are fixed English and do not go through
    ''' XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Subsidy_SubsidyType", value) = False Then
                ' A missing subsidy lookup gives Nothing here, which is answered with an empty
                ' string before Select Case runs.
                If Subsidy_SubsidyType Is Nothing Then
                    Return ""
                Else
                    Select Case Subsidy_SubsidyType
                        Case "P"
                            Return "Percentage Subsidy"
                        Case "V"
                            Return "Value Subsidy"
                        Case Else
                            Return ""
                    End Select
                End If
            Else
            End If
            ' This line is reached only when UserGetFormattedValue returned True, so the hook's
            ' text is passed through unchanged.
            Return value
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyType", value) = False Then
                value = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' In detail view, an empty code or a missing lookup (Nothing equals "" in VB) hides the type
    ''' field.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        If Subsidy_SubsidyType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the percentage choice is governed only by the hook key
    ''' Subsidy_SubsidyType_PercentageSubsidy. Under Notspecified it shows in every view mode,
    ''' whatever the current Subsidy_SubsidyType holds.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value choice follows the same rule under its own hook key. Showing or hiding one choice
    ''' does not affect the other.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A missing subsidy lookup yields 0.0F, and design mode yields 1.0F.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                Return If(Subsidy_SubsidyLK?.SubsidyValue, 0.0F)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Single.ToString() uses the general format of the current culture, so 0.25 renders as 0.25
    ''' under en-US and 0,25 under de-DE. No percent sign or currency symbol is added, whatever
    ''' Subsidy_SubsidyType holds.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Subsidy_SubsidyValue", value) = False Then
                value = Subsidy_SubsidyValue.ToString()
            Else
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyValue", value) = False Then
                value = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            Else
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Visibility compares the Single exactly with 0.0F. A missing lookup gives 0.0F and hides the
    ''' field in detail view, while any nonzero value, however small, keeps it visible.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FieldVisibilityEnum.ItemDetailView Then
                        If Subsidy_SubsidyValue = 0.0F Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A missing subsidy lookup reads as False, indistinguishable from a subsidy that is explicitly
    ''' marked as not covering the activity.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Subsidy_SubsidyLK?.SubsidyCoversOutOfSchoolActivity, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label follows the same two-tier lookup, with SubsidyCoversOutOfSchoolActivity as the
    ''' language key and a spelled-out English default.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", value) = False Then
                value = XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            Else
            End If
            Return value
        End Get
    End Property

End Class
