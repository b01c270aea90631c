' Exposes fields of the hire record reached through ProgressedFrom_HireLK as read-only properties
' a view can bind to. Each field usually comes with a label, a visibility flag and, for money
' amounts, a formatted string. Values are read through null-conditional access, so when no linked
' record is loaded, strings come back as Nothing, Guids as empty nullables, flags as False and
' amounts as zero. Labels, formatted text and visibility first ask the user-code hooks
' UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, keyed by the property name,
' and use built-in defaults only when the hook gives no answer. Several visibility checks read
' their own value property, so in View mode a field with an empty, missing or zero value is
' hidden.
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel
#Region "ProgressedFrom_ - HireLK"
    ''' <summary>
    ''' Visibility for one status option of the linked record. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins, an unspecified answer shows the option, and any other enum
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_OfferDeclined_Visible As Boolean
        Get
            ' The key is the property name without its _Visible suffix, which is how user code
            ' tells this option apart from the other statuses in this region.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Status options have no value to test, so unlike the field visibilities further
                ' down, an unspecified answer shows them whatever the ViewMode is.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                ' Any CheckVisibilityEnum value other than the three named ones falls here and
                ' hides the option, so a new enum member hides it until a case is added for it.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same three-way rule as the other status options, keyed by the Evaluating status.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Evaluating_Visible As Boolean
        Get
            ' Hide returns False, Show and Notspecified return True, and anything else returns
            ' False.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Considering status option; only the key string passed to the hook differs.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the ModificationRequested status option.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Offered status option.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the RequestedCancellation status option.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the ValidationRequired status option.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Waiting status option, the last of the status entries in this region.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                ' Unknown enum values hide the option here too, matching every other status
                ' property above.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names the tblHire Tags column with a 4000 character limit. The property itself
    ''' has no setter and only mirrors the linked record.
    ''' </summary>
    <VSEditor("tblHire", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ProgressedFrom_Tags As String
        Get
            ' Design mode gets placeholder text, which is non-empty, so the View-mode rule below
            ' shows the field there.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' Returns Nothing when ProgressedFrom_HireLK is not loaded, so callers must allow for
            ' a null string.
            Return ProgressedFrom_HireLK?.Tags
        End Get
    End Property
    ''' <summary>
    ''' Label text for the Tags field. A user-code description takes priority over the language
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Tags_Label As String
        Get
            ' Starts empty and is passed by reference so UserGetLabelDsc can fill it. Its text is
            ' kept only when the hook returns True.
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_Tags", result) = False Then
                ' Fallback passes the column name as the lookup key and readable text as the
                ' second argument.
                result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Tags_Visible As Boolean
        Get
            ' Hide and Show from user code decide outright. Only Notspecified applies the
            ' value-based default below.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty field is hidden. VB's = operator treats Nothing as
                    ' equal to "", so a missing record also hides it: with Tags Nothing, the test
                    ' Nothing = "" is True and False is returned.
                    If ViewMode = PanelMode.View Then
                        'Check default
                        If ProgressedFrom_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Form based view, show by default
                        Return True
                    End If
                ' Unrecognised enum values hide the field.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute maps this to the tblHire PupilID column. The value is read from the linked
    ''' record, never from this view model's own hire.
    ''' </summary>
    <VSEditor("tblHire", "PupilID")>
    Public ReadOnly Property ProgressedFrom_PupilID As Guid?
        Get
            ' Design mode returns a parsed fixed Guid, which has a value, so the HasValue test
            ' below shows the field in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Null-conditional access yields a Guid? with no value when ProgressedFrom_HireLK is
            ' Nothing.
            Return ProgressedFrom_HireLK?.PupilID
        End Get
    End Property
    ''' <summary>
    ''' User-code label first, then the language string keyed by PupilID.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_PupilID_Label As String
        Get
            Dim result As String = ""
            ' The hook result is used only on True; on False the empty starting text is replaced
            ' below.
            If UserGetLabelDsc("ProgressedFrom_PupilID", result) = False Then
                result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_PupilID_Visible As Boolean
        Get
            ' Same decision order as Tags: explicit user-code answers first, then a default that
            ' depends on ViewMode.
            Select Case UserCodeCheckVisibility("ProgressedFrom_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides the field when the Guid? has no value, whether the record is
                    ' missing or its PupilID is empty. Other modes always show it.
                    If ViewMode = PanelMode.View Then
                        'Check default
                        If ProgressedFrom_PupilID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Form based view, show by default
                        Return True
                    End If
                ' Unrecognised enum values hide the field.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute maps this to the tblHire LinkedHire flag.
    ''' </summary>
    <VSEditor("tblHire", "LinkedHire")>
    Public ReadOnly Property ProgressedFrom_LinkedHire As Boolean
        Get
            ' Design mode reports False without touching the linked record.
            If Bootstrapper.IsDesignMode Then Return False
            ' If(x, False) turns the nullable result of ?. into False when the record is missing,
            ' so the property never returns Nothing.
            Return If(ProgressedFrom_HireLK?.LinkedHire, False)
        End Get
    End Property
    ''' <summary>
    ''' Label for LinkedHire: user-code description, else the language string keyed by LinkedHire.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LinkedHire_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_LinkedHire", result) = False Then
                result = XperiosLanguage.GetLanguageString("LinkedHire", "Linked Hire")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LinkedHire_Visible As Boolean
        Get
            ' Only an explicit Hide, or an unknown enum value, hides this flag.
            Select Case UserCodeCheckVisibility("ProgressedFrom_LinkedHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so unlike the Guid and amount fields, a False
                    ' flag or a missing record does not hide this field when user code is silent.
                    If ViewMode = PanelMode.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute maps this to the tblHire ResourcesAssigned flag.
    ''' </summary>
    <VSEditor("tblHire", "ResourcesAssigned")>
    Public ReadOnly Property ProgressedFrom_ResourcesAssigned As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing linked record reads as False rather than Nothing.
            Return If(ProgressedFrom_HireLK?.ResourcesAssigned, False)
        End Get
    End Property
    ''' <summary>
    ''' Label for ResourcesAssigned, using the same two-step lookup as the other labels.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ResourcesAssigned_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_ResourcesAssigned", result) = False Then
                result = XperiosLanguage.GetLanguageString("ResourcesAssigned", "Resources Assigned")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ResourcesAssigned_Visible As Boolean
        Get
            ' Same rule as LinkedHire: only Hide or an unknown enum value hides the flag.
            Select Case UserCodeCheckVisibility("ProgressedFrom_ResourcesAssigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both View and other modes show the flag when user code gives no answer,
                    ' whatever its value.
                    If ViewMode = PanelMode.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute maps this to the tblHire AcademicYear column, held as a Guid? reference.
    ''' </summary>
    <VSEditor("tblHire", "AcademicYear")>
    Public ReadOnly Property ProgressedFrom_AcademicYear As Guid?
        Get
            ' The design-mode Guid has a value, so the field shows in the designer's View mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Empty when the linked record is missing.
            Return ProgressedFrom_HireLK?.AcademicYear
        End Get
    End Property
    ''' <summary>
    ''' Label for AcademicYear: user-code description first, then the language string.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AcademicYear_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_AcademicYear", result) = False Then
                result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_AcademicYear_Visible As Boolean
        Get
            ' Same value-based default as PupilID once user code returns Notspecified.
            Select Case UserCodeCheckVisibility("ProgressedFrom_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides an AcademicYear with no value. Every other ViewMode shows
                    ' it.
                    If ViewMode = PanelMode.View Then
                        'Check default
                        If ProgressedFrom_AcademicYear.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Form based view, show by default
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute maps this to Term1InvoiceLineID, the first of six term invoice line references
    ''' that follow the same pattern.
    ''' </summary>
    <VSEditor("tblHire", "Term1InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID As Guid?
        Get
            ' Design mode returns a Guid with a value, so the field shows in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Empty Guid? when ProgressedFrom_HireLK is Nothing.
            Return ProgressedFrom_HireLK?.Term1InvoiceLineID
        End Get
    End Property
    ''' <summary>
    ''' Label for the term 1 invoice line, keyed by the column name in the language lookup.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term1InvoiceLineID", result) = False Then
                result = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Visible As Boolean
        Get
            ' Explicit Hide or Show from user code wins. Notspecified falls to the HasValue test
            ' in View mode.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, in View mode with no linked record, HasValue is False and the
                    ' field is hidden. In any other mode it shows.
                    If ViewMode = PanelMode.View Then
                        'Check default
                        If ProgressedFrom_Term1InvoiceLineID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Form based view, show by default
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 2 invoice line reference, identical in shape to term 1.
    ''' </summary>
    <VSEditor("tblHire", "Term2InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Empty Guid? when the linked record is missing.
            Return ProgressedFrom_HireLK?.Term2InvoiceLineID
        End Get
    End Property
    ''' <summary>
    ''' Label for the term 2 invoice line.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term2InvoiceLineID", result) = False Then
                result = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides an empty term 2 reference. Other modes show it.
                    If ViewMode = PanelMode.View Then
                        'Check default
                        If ProgressedFrom_Term2InvoiceLineID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Form based view, show by default
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 3 invoice line reference, same pattern as terms 1 and 2.
    ''' </summary>
    <VSEditor("tblHire", "Term3InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Empty Guid? when the linked record is missing.
            Return ProgressedFrom_HireLK?.Term3InvoiceLineID
        End Get
    End Property
    ''' <summary>
    ''' Label for the term 3 invoice line.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term3InvoiceLineID", result) = False Then
                result = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides an empty term 3 reference. Other modes show it.
                    If ViewMode = PanelMode.View Then
                        'Check default
                        If ProgressedFrom_Term3InvoiceLineID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Form based view, show by default
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 4 invoice line reference, same pattern.
    ''' </summary>
    <VSEditor("tblHire", "Term4InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Empty Guid? when the linked record is missing.
            Return ProgressedFrom_HireLK?.Term4InvoiceLineID
        End Get
    End Property
    ''' <summary>
    ''' Label for the term 4 invoice line.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term4InvoiceLineID", result) = False Then
                result = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides an empty term 4 reference. Other modes show it.
                    If ViewMode = PanelMode.View Then
                        'Check default
                        If ProgressedFrom_Term4InvoiceLineID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Form based view, show by default
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 5 invoice line reference, same pattern.
    ''' </summary>
    <VSEditor("tblHire", "Term5InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Empty Guid? when the linked record is missing.
            Return ProgressedFrom_HireLK?.Term5InvoiceLineID
        End Get
    End Property
    ''' <summary>
    ''' Label for the term 5 invoice line.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term5InvoiceLineID", result) = False Then
                result = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides an empty term 5 reference. Other modes show it.
                    If ViewMode = PanelMode.View Then
                        'Check default
                        If ProgressedFrom_Term5InvoiceLineID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Form based view, show by default
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Term 6 invoice line reference, the last of the six.
    ''' </summary>
    <VSEditor("tblHire", "Term6InvoiceLineID")>
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Empty Guid? when the linked record is missing.
            Return ProgressedFrom_HireLK?.Term6InvoiceLineID
        End Get
    End Property
    ''' <summary>
    ''' Label for the term 6 invoice line.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term6InvoiceLineID", result) = False Then
                result = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides an empty term 6 reference. Other modes show it.
                    If ViewMode = PanelMode.View Then
                        'Check default
                        If ProgressedFrom_Term6InvoiceLineID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Form based view, show by default
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute maps this to the tblHire DeliveryOffered flag.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryOffered")>
    Public ReadOnly Property ProgressedFrom_DeliveryOffered As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing record reads as False.
            Return If(ProgressedFrom_HireLK?.DeliveryOffered, False)
        End Get
    End Property
    ''' <summary>
    ''' Label for DeliveryOffered, using the same two-step lookup.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DeliveryOffered_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_DeliveryOffered", result) = False Then
                result = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DeliveryOffered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DeliveryOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Flags are shown in both branches, so only Hide or an unknown enum value
                    ' hides this one.
                    If ViewMode = PanelMode.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute maps this to the tblHire DeliveryRequired flag.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryRequired")>
    Public ReadOnly Property ProgressedFrom_DeliveryRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing record reads as False.
            Return If(ProgressedFrom_HireLK?.DeliveryRequired, False)
        End Get
    End Property
    ''' <summary>
    ''' Label for DeliveryRequired.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DeliveryRequired_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_DeliveryRequired", result) = False Then
                result = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DeliveryRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DeliveryRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every ViewMode when user code is silent, even if the flag is False.
                    If ViewMode = PanelMode.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute maps this to the tblHire DeliveryAmt column, exposed as a non-nullable
    ''' Decimal.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryAmt")>
    Public ReadOnly Property ProgressedFrom_DeliveryAmt As Decimal
        Get
            ' Design mode returns 1, a nonzero amount, so the View-mode zero check shows the field
            ' and the formatted text has a number to render.
            If Bootstrapper.IsDesignMode Then Return 1
            ' 0D keeps the Decimal type, so a missing record reads as zero rather than Nothing.
            Return If(ProgressedFrom_HireLK?.DeliveryAmt, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Display text for the delivery amount. A user-code format wins over the built-in currency
    ''' format.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DeliveryAmt_Formatted As String
        Get
            Dim result As String = ""
            ' The result is filled by reference. It is kept only when UserGetFormattedValue
            ' returns True.
            If UserGetFormattedValue("ProgressedFrom_DeliveryAmt", result) = False Then
                ' {0:c} formats as currency under the current culture. For example, 12.5 gives
                ' $12.50 with en-US, and other cultures change the symbol and separators.
                result = String.Format("{0:c}", ProgressedFrom_DeliveryAmt)
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Label for DeliveryAmt.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DeliveryAmt_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_DeliveryAmt", result) = False Then
                result = XperiosLanguage.GetLanguageString("DeliveryAmt", "Delivery Amt")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DeliveryAmt_Visible As Boolean
        Get
            ' Hide or Show from user code decides outright. Notspecified applies the zero test
            ' below in View mode.
            Select Case UserCodeCheckVisibility("ProgressedFrom_DeliveryAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides a zero amount. A missing record also reads as 0, so the two
                    ' look the same: DeliveryAmt 0D is hidden and 25D is shown. Other modes always
                    ' show it.
                    If ViewMode = PanelMode.View Then
                        'Check default
                        If ProgressedFrom_DeliveryAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Form based view, show by default
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute maps this to the tblHire DepositRequired flag.
    ''' </summary>
    <VSEditor("tblHire", "DepositRequired")>
    Public ReadOnly Property ProgressedFrom_DepositRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing record reads as False.
            Return If(ProgressedFrom_HireLK?.DepositRequired, False)
        End Get
    End Property
    ''' <summary>
    ''' Label for DepositRequired.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DepositRequired_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_DepositRequired", result) = False Then
                result = XperiosLanguage.GetLanguageString("DepositRequired", "Deposit Required")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DepositRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DepositRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown in every ViewMode when user code is silent, regardless of the flag's
                    ' value.
                    If ViewMode = PanelMode.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute maps this to the tblHire DepositAmt column, a non-nullable Decimal like
    ''' DeliveryAmt.
    ''' </summary>
    <VSEditor("tblHire", "DepositAmt")>
    Public ReadOnly Property ProgressedFrom_DepositAmt As Decimal
        Get
            ' The nonzero design-mode value keeps the field visible in the designer's View mode.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Zero when the linked record is missing.
            Return If(ProgressedFrom_HireLK?.DepositAmt, 0D)
        End Get
    End Property
    ''' <summary>
    ''' Display text for the deposit amount: user-code format first, then currency formatting.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DepositAmt_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("ProgressedFrom_DepositAmt", result) = False Then
                ' Currency under the current culture. For example, 100 gives $100.00 with en-US.
                result = String.Format("{0:c}", ProgressedFrom_DepositAmt)
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Label for DepositAmt.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DepositAmt_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_DepositAmt", result) = False Then
                result = XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DepositAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DepositAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode hides a zero deposit, so a genuine 0D deposit and a missing record
                    ' both hide the field. Other modes show it.
                    If ViewMode = PanelMode.View Then
                        'Check default
                        If ProgressedFrom_DepositAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        'Form based view, show by default
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Unlike the fields above, the attribute points at tblContact with a 30 character limit,
    ''' though the value is still read from ProgressedFrom_HireLK.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_FirstName As String
        Get
            ' Placeholder text for the designer.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' Nothing when the linked record is not loaded.
            Return ProgressedFrom_HireLK?.FirstName
        End Get
    End Property
    ''' <summary>
    ''' Label for FirstName, using the same user-code-then-language lookup as every other label in
    ''' this region.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_FirstName_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ProgressedFrom_FirstName", result) = False Then
                ' The language key is the column name, and the readable text is passed as the
                ' second argument.
                result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property


#End Region

End Class
