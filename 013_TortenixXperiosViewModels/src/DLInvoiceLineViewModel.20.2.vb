Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio

Partial Public Class DLInvoiceLineViewModel : Inherits ContactLedgerViewModel

#Region "Viewmodel Properties"
#Region "Subsidy - Subsidy Details"

    ''' <summary>
    ''' Visibility rule shared by every _Visible property here. An explicit user-code setting of
    ''' True or False always wins. Default falls back to the property's own rule. Any other enum
    ''' value hides the field.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyDsc")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    ' In View mode an empty description is hidden. VB string equality treats
                    ' Nothing as equal to "", so a missing subsidy link hides this field as
                    ' well.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View AndAlso
                     Subsidy_SubsidyDsc = "" Then
                        Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' MaxLength mirrors the tblSubsidy column width given in the attribute, so the editor caps
    ''' input at 500 characters.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public ReadOnly Property Subsidy_SubsidyFullDsc As String
        Get
            ' Design mode returns a placeholder so the designer can render the field without a
            ' loaded subsidy.
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyFullDsc Value)"
            End If
            ' The null-conditional returns Nothing when no subsidy is linked. The caller then
            ' gets Nothing rather than an exception.
            Return Subsidy_SubsidyLK?.SubsidyFullDsc
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Label As String
        Get
            Dim mlabelText As String = ""
            ' UserGetLabelDsc fills mlabelText by reference. It is only used when the call
            ' reports success. Otherwise the language lookup supplies the label, with the
            ' English text as its fallback.
            If Not UserGetLabelDsc("Subsidy_SubsidyFullDsc", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyFullDsc")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    ' As with the short description, a Nothing or empty full description hides
                    ' the field in View mode only. Edit modes still show it so a value can be
                    ' entered.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View AndAlso
                     Subsidy_SubsidyFullDsc = "" Then
                        Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSubsidy", "SchoolID")>
    Public ReadOnly Property Subsidy_SchoolID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Subsidy_SubsidyLK?.SchoolID
        End Get
    End Property

    Public ReadOnly Property Subsidy_SchoolID_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("Subsidy_SchoolID", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property Subsidy_SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SchoolID")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    ' Default always shows the school ID. Unlike the text fields, it has no
                    ' empty-value check in View mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 1 because the type is stored as a single-letter code.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property Subsidy_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "P"
            End If
            Return Subsidy_SubsidyLK?.SubsidyType
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyType_Formatted As String
        Get
            Dim mString As String = ""
            ' A user-code formatter takes precedence. Only when it declines does the built-in
            ' mapping below apply.
            If Not UserGetFormattedValue("Subsidy_SubsidyType", mString) Then
                ' Nothing is checked first so a missing subsidy formats as an empty string.
                If Subsidy_SubsidyType Is Nothing Then
                    Return ""
                End If
                ' Only "P" and "V" have display text. Any other code, including a lowercase
                ' one, formats as "". These strings are not passed through XperiosLanguage,
                ' unlike the labels.
                Select Case Subsidy_SubsidyType
                    Case "P"
                        Return "Percentage Subsidy"
                    Case "V"
                        Return "Value Subsidy"
                    Case Else
                        Return ""
                End Select
            End If
            Return mString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyType", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    ' The comparison is against the raw code, not the formatted text. An
                    ' unknown code such as "X" stays visible in View mode even though it
                    ' formats as "".
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View AndAlso
                     Subsidy_SubsidyType = "" Then
                        Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "P" option within the type choice, keyed separately so user code can
    ''' hide one option without hiding the whole field.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_PercentageSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_PercentageSubsidy")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same as the percentage option, for the "V" value.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyType_ValueSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyType_ValueSubsidy")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property Subsidy_SubsidyValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            End If
            Return Subsidy_SubsidyLK?.SubsidyValue
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Formatted As String
        Get
            Dim mString As String = ""
            If Not UserGetFormattedValue("Subsidy_SubsidyValue", mString) Then
                ' "{0}" formats the Single with the current culture and no fixed precision.
                ' For example, 12.5 shows as "12.5" or "12,5" depending on locale.
                Return String.Format("{0}", Subsidy_SubsidyValue)
            End If
            Return mString
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyValue", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyValue")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    ' Zero is treated as "no value" in View mode. A genuine zero subsidy is
                    ' therefore hidden there too.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View AndAlso
                     Subsidy_SubsidyValue = 0 Then
                        Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSubsidy", "SubsidyCoversOutOfSchoolActivity")>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Subsidy_SubsidyLK?.SubsidyCoversOutOfSchoolActivity
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyCoversOutOfSchoolActivity", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("SubsidyCoversOutOfSchoolActivity", "Subsidy Covers Out Of School Activity")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Subsidy_SubsidyLK?.SubsidyCoversTuition
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyCoversTuition", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Subsidy_SubsidyLK?.SubsidyCoversHire
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("Subsidy_SubsidyCoversHire", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The school year is held as a Byte, so it is limited to 0–255.
    ''' </summary>
    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Subsidy_SubsidyLK?.FromSchoolYear
        End Get
    End Property

    Public ReadOnly Property Subsidy_FromSchoolYear_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("Subsidy_FromSchoolYear", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property Subsidy_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_FromSchoolYear")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property Subsidy_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Subsidy_SubsidyLK?.ToSchoolYear
        End Get
    End Property

    Public ReadOnly Property Subsidy_ToSchoolYear_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("Subsidy_ToSchoolYear", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property Subsidy_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_ToSchoolYear")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Subsidy_SubsidyLK?.LimitToOne
        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("Subsidy_LimitToOne", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property Subsidy_LimitToOne_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_LimitToOne")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Subsidy_SubsidyLK?.OfferApplicants
        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("Subsidy_OfferApplicants", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property Subsidy_OfferApplicants_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_OfferApplicants")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblSubsidy", "Archive")>
    Public ReadOnly Property Subsidy_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Subsidy_SubsidyLK?.Archive
        End Get
    End Property

    Public ReadOnly Property Subsidy_Archive_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("Subsidy_Archive", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property Subsidy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_Archive")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "VATCode - VAT Code"


    ''' <summary>
    ''' Resolves the VAT code entry for this line. When the line sits under a VATCodeViewModel,
    ''' that parent's own lookup is returned and VATCode is not consulted. The check uses
    ''' GetType Is, so a subclass of VATCodeViewModel takes the lookup path instead.
    ''' </summary>
    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
               ParentCollection.ParentUpdateableViewModel.GetType Is GetType(VATCodeViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, VATCodeViewModel).LKVATCodeViewModel
            Else
                ' With a parent collection, the collection's shared VATCodeLK list is used.
                ' Without one, the line's own list is used. An absent list yields Nothing
                ' before any search.
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.VATCodeLK Is Nothing Then Return Nothing
                End If
                If ParentCollection Is Nothing Then
                    If VATCodeLK Is Nothing Then Return Nothing
                End If
                ' The cached entry is reused while its ID still matches VATCode. A search only
                ' runs after VATCode changes or on first access.
                If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                    If ParentCollection IsNot Nothing Then
                        For Each item In ParentCollection.VATCodeLK
                            ' The first entry with a matching ID wins. If no entry matches,
                            ' m_VATCode_VATCodeLK keeps whatever it held before.
                            If item.ID = VATCode Then
                                m_VATCode_VATCodeLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item In VATCodeLK
                            If item.ID = VATCode Then
                                m_VATCode_VATCodeLK = item
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_VATCode_VATCodeLK
            End If
        End Get
        Set
            ' The field is always assigned, even to Nothing. VATCode and the modified flag
            ' change only for a non-null value with a different ID. Assigning Nothing
            ' therefore leaves VATCode as it was.
            m_VATCode_VATCodeLK = value
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
                VATCode = m_VATCode_VATCodeLK.ID
                ' An attached line reports the change through its parent collection's Modified
                ' flag. A detached line marks itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If
            ' DisplayName comes from the resolved lookup entry. It is Nothing when no entry
            ' resolves.
            Return VATCode_VATCodeLK?.DisplayName
        End Get
    End Property


    ''' <summary>
    ''' MaxLength follows the 30-character tblVATCode description column.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VATCodeDsc Value)"
            End If
            Return VATCode_VATCodeLK?.VATCodeDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("VATCode_VATCodeDsc", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    ' A Nothing or empty VAT description hides the field in View mode. Because
                    ' VB treats Nothing as "", this also covers a line with no resolvable VAT
                    ' code.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View AndAlso
                     VATCode_VATCodeDsc = "" Then
                        Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The rate is a Single read from the lookup entry. Its meaning as a percentage or a
    ''' fraction is decided by the lookup data, not here.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            End If
            Return VATCode_VATCodeLK?.VATRate
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim mString As String = ""
            If Not UserGetFormattedValue("VATCode_VATRate", mString) Then
                ' Current-culture general format, so the rate is shown without a percent sign
                ' or fixed decimals.
                Return String.Format("{0}", VATCode_VATRate)
            End If
            Return mString
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("VATCode_VATRate", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    ' A zero rate is hidden in View mode, the same as an unset one.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View AndAlso
                     VATCode_VATRate = 0 Then
                        Return False
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Archive reflects the VAT code entry, not the line. An archived code still
            ' resolves and displays here.
            Return VATCode_VATCodeLK?.Archive
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim mlabelText As String = ""
            If Not UserGetLabelDsc("VATCode_Archive", mlabelText) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return mlabelText
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case (TortenixCoreEnums.CheckVisibilityEnum.False)
                    Return False
                Case (TortenixCoreEnums.CheckVisibilityEnum.True)
                    Return True
                Case (TortenixCoreEnums.CheckVisibilityEnum.Default)

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#End Region

#Region "Overrides - Generic Properties"

    ''' <summary>
    ''' Header fields (status, number, invoice ID, date) belong to the parent
    ''' DLInvoiceViewModel. Reads always delegate to it and writes always throw, so a line can
    ''' never disagree with its invoice.
    ''' </summary>
    Public Overrides Property Status As String
        Get
            Return DLInvoiceViewModel.Status
        End Get
        Set(value As String)
            Throw New Exception("Invalid attempt to set Status on DLInvoiceViewModel")
        End Set
    End Property

    ''' <summary>
    ''' The line total is derived on every read, never stored. For example, GoodsValue 100.00
    ''' plus VATValue 20.00 gives 120.00.
    ''' </summary>
    Public Overrides Property TransValue As Decimal
        Get
            Return GoodsValue + VATValue
        End Get
        Set(value As Decimal)
            ' Unlike the header setters, this one does not throw. It shows a message and
            ' discards the value, so bindings that write TransValue back keep working.
            BaseViewModel.DisplayMessage("Set TransValue", "You can't set the TransValue on an Invoice Line, set the GoodsValue and VATValue")
        End Set
    End Property
    Public Overrides ReadOnly Property TransNoLineNo As String
        Get
            ' Combines the invoice number with the line number. For example, TransNo 1042 and
            ' TransLineNo 3 give "1042/3".
            Return TransNo & "/" & TransLineNo
        End Get
    End Property
    Public ReadOnly Property TransValue_Formatted As String
        Get
            ' "{0:c}" uses the current culture's currency symbol and decimals. For example,
            ' 120 shows as "£120.00" under en-GB.
            Return String.Format("{0:c}", TransValue)
        End Get
    End Property
    ''' <summary>
    ''' TransNo always mirrors the invoice, so all lines share one number and differ only by
    ''' TransLineNo.
    ''' </summary>
    Public Overrides Property TransNo As Integer
        Get
            Return DLInvoiceViewModel.TransNo
        End Get
        Set(value As Integer)
            Throw New Exception("Invalid attempt to set TransNo on DLInvoiceLine")
        End Set
    End Property
    Public Overrides Property InvoiceTransID As Guid
        Get
            Return DLInvoiceViewModel.InvoiceTransID
        End Get
        Set(value As Guid)
            Throw New Exception("Invalid attempt to set InvoiceTransID on DLInvoiceLine")
        End Set
    End Property
    Public Overrides Property TransDate As Date
        Get
            Return DLInvoiceViewModel.TransDate
        End Get
        Set(value As Date)
            Throw New Exception("Invalid attempt to set TransDate on DLInvoiceLine")
        End Set
    End Property
#End Region
End Class
