' Exposes fields of the subsidy lookup record linked to an audition applicant, plus a VAT code
' lookup, as bindable values, each with a label and a visibility flag, and some with formatted
' text. Every value property reads through Subsidy_SubsidyLK or VATCode_VATCodeLK with a
' null-conditional access and falls back to a type default. Bootstrapper.IsDesignMode
' short-circuits each value to a fixed result, so a designer can render without data. Labels and
' formatted text first ask the base class hooks UserGetLabelDsc and UserGetFormattedValue for an
' override, and only then use language strings or built-in formatting. VATCode_VATCodeLK resolves
' and caches the matching lookup item, and its setter writes the ID back to VATCode and flags the
' record or its collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class AuditionApplicantViewModel

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get
            ' UserGetLabelDsc fills n by reference and returns True when user code supplies a
            ' label; only when it returns False is the language string used, with "Subsidy Full"
            ' passed as the fallback text.
            Dim n As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyFullDsc", n) = False Then n = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            Return n
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get
            ' Hide and Show from user code win outright, and any unrecognized result hides the
            ' field. Auto hides it only in ViewMode None when the description is empty; any other
            ' ViewMode shows it. In VB, a Nothing string compares equal to "", so a missing lookup
            ' also counts as empty.
            Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.None : If Subsidy_SubsidyFullDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As Guid
        Get
            ' Outside design mode, a missing subsidy lookup yields Guid.Empty through the If
            ' fallback.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return If(Subsidy_SubsidyLK?.SchoolID, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get
            Dim n As String = ""
            If Me.UserGetLabelDsc("Subsidy_SchoolID", n) = False Then n = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            Return n
        End Get
    End Property
    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Subsidy_SchoolID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Auto has no empty-value rule for this field, so every ViewMode shows it.
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            ' Unlike the value-type properties, this one has no fallback, so it returns Nothing
            ' when the subsidy lookup is absent.
            If Bootstrapper.IsDesignMode Then Return "P" Else Return Subsidy_SubsidyLK?.SubsidyType
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get
            Dim n As String = ""
            ' An override from user code is kept as is. Otherwise the one-character code maps to a
            ' display text: "V" gives "Value Subsidy", and any unrecognized code, including "",
            ' gives an empty string.
            If Me.UserGetFormattedValue("Subsidy_SubsidyType", n) = False Then
                If Subsidy_SubsidyType Is Nothing Then
                    n = ""
                Else
                    Select Case Subsidy_SubsidyType
                        Case "P" : n = "Percentage Subsidy"
                        Case "V" : n = "Value Subsidy"
                        Case Else : n = ""
                    End Select
                End If
            End If
            Return n
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get
            Dim n As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyType", n) = False Then n = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            Return n
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        ' Same rule as the description field: an empty or missing type code hides
                        ' the field in ViewMode None.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.None : If Subsidy_SubsidyType = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The option-specific flags skip the ViewMode check entirely, so Auto always shows them. Only
    ''' an explicit Hide, or an unrecognized result, hides one.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            ' A missing lookup gives 0.0F, which the visibility rule below treats as empty.
            If Bootstrapper.IsDesignMode Then Return 1.0F Else Return If(Subsidy_SubsidyLK?.SubsidyValue, 0.0F)
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get
            Dim n As String = ""
            ' Without an override, the value is written in the general format of the current
            ' culture, so 12.5 becomes "12.5" or "12,5" depending on the culture's decimal
            ' separator.
            If Me.UserGetFormattedValue("Subsidy_SubsidyValue", n) = False Then n = String.Format("{0}", Subsidy_SubsidyValue)
            Return n
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyValue_Label As String
        Get
            Dim n As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyValue", n) = False Then n = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            Return n
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        ' For a Single, Nothing means 0, so in ViewMode None the field is hidden
                        ' when the value is zero. For example, 0.0F hides it while 1.5F shows it.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.None : If Subsidy_SubsidyValue = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            ' The boolean subsidy flags fall back to False when no lookup is loaded, so a missing
            ' record reads as not covered.
            If Bootstrapper.IsDesignMode Then Return False Else Return If(Subsidy_SubsidyLK?.SubsidyCoversOutOfSchoolActivity, False)
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim n As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", n) = False Then n = XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            Return n
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            ' Boolean flags have no empty state, so Auto shows them in every ViewMode.
            Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False Else Return If(Subsidy_SubsidyLK?.SubsidyCoversTuition, False)
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
        Get
            Dim n As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversTuition", n) = False Then n = XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
            Return n
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False Else Return If(Subsidy_SubsidyLK?.SubsidyCoversHire, False)
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label As String
        Get
            Dim n As String = ""
            If Me.UserGetLabelDsc("Subsidy_SubsidyCoversHire", n) = False Then n = XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
            Return n
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear As Byte
        Get
            ' CByte(0) keeps both operands of If typed as Byte; a missing lookup gives year 0.
            If Bootstrapper.IsDesignMode Then Return 1 Else Return If(Subsidy_SubsidyLK?.FromSchoolYear, CByte(0))
        End Get
    End Property
    Public ReadOnly Property Subsidy_FromSchoolYear_Label As String
        Get
            Dim n As String = ""
            If Me.UserGetLabelDsc("Subsidy_FromSchoolYear", n) = False Then n = XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            Return n
        End Get
    End Property
    <VSEditor("tblSubsidy", "Archive")>
    Public ReadOnly Property Subsidy_Archive As Boolean
        Get
            ' A missing lookup reads as not archived.
            If Bootstrapper.IsDesignMode Then Return False Else Return If(Subsidy_SubsidyLK?.Archive, False)
        End Get
    End Property
    ''' <summary>
    ''' Returns the VAT code lookup item matching VATCode, or Nothing when VATCode is Nothing.
    ''' </summary>
    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If VATCode Is Nothing = False Then
                ' When the owning collection belongs to exactly a VATCodeViewModel, that parent's
                ' LKVATCodeViewModel is returned directly, without comparing its ID to VATCode.
                ' GetType Is matches the exact type only, so a subclass of VATCodeViewModel takes
                ' the lookup path instead.
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(VATCodeViewModel) Then
                    Return CType(Me.ParentCollection.ParentUpdateableViewModel, VATCodeViewModel).LKVATCodeViewModel
                Else
                    ' Otherwise a lookup list is required. The collection's shared VATCodeLK is
                    ' used when the record sits in a collection, and the record's own VATCodeLK
                    ' otherwise; with no list, the result is Nothing.
                    If Me.ParentCollection IsNot Nothing Then
                        If Me.ParentCollection.VATCodeLK Is Nothing Then Return Nothing
                    Else
                        If VATCodeLK Is Nothing Then Return Nothing
                    End If
                    ' The cached item is reused while its ID still equals VATCode. Only when the
                    ' cache is empty or the code has changed is the list scanned linearly,
                    ' stopping at the first item with a matching ID. For example, after VATCode
                    ' changes from A to B, the next read rescans the list and caches the item with
                    ' ID B.
                    If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                        If Me.ParentCollection IsNot Nothing Then
                            For Each itm In Me.ParentCollection.VATCodeLK
                                If itm.ID = VATCode Then
                                    m_VATCode_VATCodeLK = itm
                                    Exit For
                                End If
                            Next
                        Else
                            For Each itm In VATCodeLK
                                If itm.ID = VATCode Then
                                    m_VATCode_VATCodeLK = itm
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_VATCode_VATCodeLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKVATCodeViewModel)
            ' The supplied item is cached first, so the getter returns it without a rescan as long
            ' as its ID matches VATCode. Setting Nothing clears the cache but leaves VATCode
            ' untouched.
            m_VATCode_VATCodeLK = value
            If m_VATCode_VATCodeLK IsNot Nothing Then
                ' The Is Nothing test makes sure a missing code is still filled in, since the
                ' inequality alone may not yield True for it. When the code already equals the
                ' item's ID, nothing is marked modified.
                If VATCode <> m_VATCode_VATCodeLK.ID OrElse VATCode Is Nothing Then
                    VATCode = m_VATCode_VATCodeLK.ID
                    ' An attached record reports the change on its ParentCollection; otherwise it
                    ' marks itself modified.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property VATCode_DisplayName As String
        Get
            ' Outside design mode, this returns Nothing when no VAT lookup item resolves.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)" Else Return VATCode_VATCodeLK?.DisplayName
        End Get

    End Property
    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False Else Return If(VATCode_VATCodeLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property Evidence_Header As String
        Get
            ' Unlike the field labels, the section header takes no user override and reads the
            ' language string directly.
            Return XperiosLanguage.GetLanguageString("Evidence_Label", "Evidence")
        End Get
    End Property

End Class
