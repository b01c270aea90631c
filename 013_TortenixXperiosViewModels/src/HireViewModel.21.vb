' Exposes the fields of the hire this hire was progressed from as read-only bindable properties,
' each paired with a label and, for most fields, a visibility flag. Every value getter reads one
' member of ProgressedFrom_HireLK, or returns a fixed placeholder when Bootstrapper.IsDesignMode
' is set. Labels first ask UserGetLabelDsc for an override and otherwise fall back to
' XperiosLanguage.GetLanguageString. Visibility asks UserCodeCheckVisibility first, and only when
' it answers Notspecified applies a default rule: in Details view, empty text or a Guid without a
' value hides the field. The status flags at the top have no data behind them and depend on the
' user-code answer alone.
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel

#Region "Progressed From Layout Controls"
#Region "Progressed From - Status Visibility"
    ''' <summary>
    ''' Status flag with no backing field: Hide gives False, while Show and Notspecified both give
    ''' True, so the status is shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_ModificationRequested_Visible As Boolean
        Get
            ' The key passed to UserCodeCheckVisibility is the property name without the
            ' "_Visible" suffix. Any per-user visibility rule must use that exact string to reach
            ' this flag.
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is treated the same as Show, so with no user-code rule in place the
                ' status stays visible by default.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value other than the three handled above is treated as Hide.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Follows the same Hide/Show/Notspecified mapping as the other status flags, keyed on
    ''' "ProgressedFrom_Status_Offered".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Offered_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Keyed on "ProgressedFrom_Status_RequestedCancellation". It reads no hire data, so its result
    ''' never changes with the hire that was loaded.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Keyed on "ProgressedFrom_Status_ValidationRequired". Notspecified yields True, so this flag
    ''' shows unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last of the status flags, keyed on "ProgressedFrom_Status_Waiting", and built the same way
    ''' as the four above.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Waiting_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Main Layout Controls"
#Region "Progressed From - tblHire"

#Region "Progressed From - Field : Tags"
    ''' <summary>
    ''' The VSEditor attribute carries the table "tblHire", the column "Tags" and a MaxLength of
    ''' 4000 for the editor bound to this property.
    ''' </summary>
    <VSEditor("tblHire", "Tags", MaxLength:=4000)> Public ReadOnly Property ProgressedFrom_Tags As String
        Get
            ' In the designer no hire is loaded, so a fixed placeholder text stands in to give the
            ' bound control visible content.
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                ' The null-conditional read returns Nothing when ProgressedFrom_HireLK is Nothing.
                ' Callers, including the _Visible getter below, must therefore accept a Nothing
                ' string.
                Return ProgressedFrom_HireLK?.Tags
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label text for the Tags field: an override from UserGetLabelDsc when one exists, otherwise
    ''' the language string.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Tags_Label As String
        Get
            ' tmpStr starts empty and is handed to UserGetLabelDsc. It is returned only when that
            ' call reports True, so the call is expected to have filled it.
            Dim tmpStr As String = ""
            ' A False result means no label override is configured for the key
            ' "ProgressedFrom_Tags".
            If UserGetLabelDsc("ProgressedFrom_Tags", tmpStr) = False Then
                ' The first argument is the lookup key and the second is the English text given
                ' for it. Here both are "Tags".
                Return XperiosLanguage.GetLanguageString("Tags", "Tags")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' The user-code answer wins first. Only under Notspecified does the getter look at the view
    ''' mode and the field's own value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the Details view applies the emptiness rule. In any other view mode the
                    ' inner Select matches nothing and the getter falls through to True.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' VB string equality treats Nothing as equal to "". Both a missing
                            ' ProgressedFrom_HireLK and an empty Tags value therefore hide the
                            ' field in Details view.
                            If [ProgressedFrom_Tags] = "" Then
                                Return False
                            End If
                    End Select
                    ' Reached for every non-Details view and for Details view with non-empty Tags.
                    ' Example: Details view with Tags "urgent" returns True here.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : PupilID"
    ''' <summary>
    ''' A Guid field, so the property is Nullable. It has no value when the hire lookup is Nothing
    ''' or PupilID itself is null.
    ''' </summary>
    <VSEditor("tblHire", "PupilID")> Public ReadOnly Property ProgressedFrom_PupilID As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed Guid, so the Nullable has a value and the Details-view
            ' check below keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' No coalescing is applied here, unlike the Boolean fields: a missing lookup
                ' leaves the Nullable empty instead of substituting a default.
                Return ProgressedFrom_HireLK?.PupilID
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback text "Pupil ID" is spaced, while the lookup key "PupilID" is not. Translations
    ''' must be stored under the unspaced key.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_PupilID_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_PupilID", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same user-code-first rule as Tags, but emptiness is tested through HasValue because
    ''' the value is a Nullable Guid.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Example: in Details view, when ProgressedFrom_HireLK is Nothing,
                            ' PupilID has no value and the field is hidden. In an edit-style view
                            ' it would still show.
                            If [ProgressedFrom_PupilID].HasValue = False Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : LinkedHire"
    ''' <summary>
    ''' Boolean fields are coalesced to a plain Boolean, so bound controls never receive Nothing.
    ''' </summary>
    <VSEditor("tblHire", "LinkedHire")> Public ReadOnly Property ProgressedFrom_LinkedHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If() with two arguments returns the second when the first is Nothing, so a
                ' missing hire lookup reads as False rather than raising an error.
                Return If(ProgressedFrom_HireLK?.LinkedHire, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LinkedHire_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_LinkedHire", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("LinkedHire", "Linked Hire")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' A Boolean always has a value, so no emptiness rule applies. Under Notspecified the field is
    ''' visible in every view mode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LinkedHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_LinkedHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select has only an empty Case Else and does nothing. The result is the
                    ' same as returning True directly after Notspecified.
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    ' Every view mode arrives here under Notspecified, so only an explicit Hide
                    ' from user code, or an unknown enum value, hides this field.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : ResourcesAssigned"
    ''' <summary>
    ''' Read through ProgressedFrom_HireLK and coalesced to False like LinkedHire, so the designer
    ''' and a missing lookup both yield False.
    ''' </summary>
    <VSEditor("tblHire", "ResourcesAssigned")> Public ReadOnly Property ProgressedFrom_ResourcesAssigned As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Example: with ProgressedFrom_HireLK = Nothing the read gives Nothing, and If()
                ' turns that into False.
                Return If(ProgressedFrom_HireLK?.ResourcesAssigned, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ResourcesAssigned_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_ResourcesAssigned", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("ResourcesAssigned", "Resources Assigned")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Visible unless user code says Hide. The empty view-mode Select adds no condition.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ResourcesAssigned_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_ResourcesAssigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : AcademicYear"
    ''' <summary>
    ''' Nullable Guid with the same design-time and missing-lookup behaviour as PupilID.
    ''' </summary>
    <VSEditor("tblHire", "AcademicYear")> Public ReadOnly Property ProgressedFrom_AcademicYear As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProgressedFrom_HireLK?.AcademicYear
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_AcademicYear_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_AcademicYear", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' In Details view, a hire with no AcademicYear value hides this field even though no user-code
    ''' rule asked for it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' HasValue is False both when the lookup is Nothing and when the
                            ' column is null. The two cases cannot be told apart from here.
                            If [ProgressedFrom_AcademicYear].HasValue = False Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : Term1InvoiceLineID"
    ''' <summary>
    ''' First of six parallel invoice-line Guid fields. Each reads its own TermN member and has its
    ''' own label and visibility keys.
    ''' </summary>
    <VSEditor("tblHire", "Term1InvoiceLineID")> Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns the Nullable Guid as stored. No range or existence check is made on the
                ' referenced line.
                Return ProgressedFrom_HireLK?.Term1InvoiceLineID
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback label inserts spaces around the term number ("Term 1 Invoice Line ID"). The
    ''' lookup key stays "Term1InvoiceLineID".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term1InvoiceLineID", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Example: in Details view, a hire whose Term1InvoiceLineID is null returns False here. In any
    ''' other view mode the same hire returns True.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' This Details-view emptiness test is repeated unchanged for terms 2
                            ' to 6. A change to the rule has to be made in each copy.
                            If [ProgressedFrom_Term1InvoiceLineID].HasValue = False Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : Term2InvoiceLineID"
    ''' <summary>
    ''' Second term's invoice line. Its design-time value and its null handling match
    ''' Term1InvoiceLineID.
    ''' </summary>
    <VSEditor("tblHire", "Term2InvoiceLineID")> Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProgressedFrom_HireLK?.Term2InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term2InvoiceLineID", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Visibility key "ProgressedFrom_Term2InvoiceLineID". The field is hidden in Details view when
    ''' no line Guid is present.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            If [ProgressedFrom_Term2InvoiceLineID].HasValue = False Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : Term3InvoiceLineID"
    ''' <summary>
    ''' Third term's invoice line, read from Term3InvoiceLineID on the progressed-from hire.
    ''' </summary>
    <VSEditor("tblHire", "Term3InvoiceLineID")> Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProgressedFrom_HireLK?.Term3InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term3InvoiceLineID", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the term-1 rule: user code decides first, then Details view hides an empty value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            If [ProgressedFrom_Term3InvoiceLineID].HasValue = False Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : Term4InvoiceLineID"
    ''' <summary>
    ''' Fourth term's invoice line. Nothing when there is no progressed-from hire.
    ''' </summary>
    <VSEditor("tblHire", "Term4InvoiceLineID")> Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProgressedFrom_HireLK?.Term4InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term4InvoiceLineID", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Example: with user code returning Show, this returns True even when Term4InvoiceLineID is
    ''' null, because the Details check is skipped.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            If [ProgressedFrom_Term4InvoiceLineID].HasValue = False Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : Term5InvoiceLineID"
    ''' <summary>
    ''' Fifth term's invoice line, using the same design-time parse and null-conditional read as the
    ''' others.
    ''' </summary>
    <VSEditor("tblHire", "Term5InvoiceLineID")> Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProgressedFrom_HireLK?.Term5InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term5InvoiceLineID", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Keyed on "ProgressedFrom_Term5InvoiceLineID". Hide overrides everything, including a
    ''' populated value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            If [ProgressedFrom_Term5InvoiceLineID].HasValue = False Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : Term6InvoiceLineID"
    ''' <summary>
    ''' Sixth and last term's invoice line field.
    ''' </summary>
    <VSEditor("tblHire", "Term6InvoiceLineID")> Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ProgressedFrom_HireLK?.Term6InvoiceLineID
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_Term6InvoiceLineID", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Example: Notspecified in a non-Details view returns True, whether or not Term6InvoiceLineID
    ''' has a value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            If [ProgressedFrom_Term6InvoiceLineID].HasValue = False Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : DeliveryOffered"
    ''' <summary>
    ''' Boolean flag coalesced to False, so an absent progressed-from hire shows as "not offered"
    ''' rather than unknown.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryOffered")> Public ReadOnly Property ProgressedFrom_DeliveryOffered As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' False here can mean either a stored False or no hire lookup at all. The two
                ' cannot be distinguished through this property.
                Return If(ProgressedFrom_HireLK?.DeliveryOffered, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DeliveryOffered_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_DeliveryOffered", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shown in all view modes under Notspecified. A False value does not hide it, unlike an empty
    ''' text or Guid field.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DeliveryOffered_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_DeliveryOffered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : DeliveryRequired"
    ''' <summary>
    ''' Coalesced to False in the same way as DeliveryOffered. The designer also sees False.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryRequired")> Public ReadOnly Property ProgressedFrom_DeliveryRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(ProgressedFrom_HireLK?.DeliveryRequired, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DeliveryRequired_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_DeliveryRequired", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' The visibility key "ProgressedFrom_DeliveryRequired" must match any user-code rule. The
    ''' field is otherwise always visible.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DeliveryRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_DeliveryRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : DepositRequired"
    ''' <summary>
    ''' Boolean flag read from the progressed-from hire, falling back to False when the lookup is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblHire", "DepositRequired")> Public ReadOnly Property ProgressedFrom_DepositRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(ProgressedFrom_HireLK?.DepositRequired, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DepositRequired_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_DepositRequired", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("DepositRequired", "Deposit Required")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other Boolean flags: only an explicit Hide, or an unknown enum value, hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DepositRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_DepositRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : VATCode"
    ''' <summary>
    ''' Unlike the Guid fields above, VATCode is a non-nullable Guid, so a missing value has to be
    ''' replaced rather than passed through.
    ''' </summary>
    <VSEditor("tblHire", "VATCode")> Public ReadOnly Property ProgressedFrom_VATCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When the lookup is Nothing, If() substitutes Guid.Empty. Consumers therefore see
                ' Guid.Empty instead of a missing value.
                Return If(ProgressedFrom_HireLK?.VATCode, System.Guid.Empty)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for VATCode, overridable through UserGetLabelDsc with the key
    ''' "ProgressedFrom_VATCode".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VATCode_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_VATCode", tmpStr) = False Then
                ' Unlike the other fields, the fallback text "VATCode" is not split into words, so
                ' the label shows exactly as the key unless a translation exists.
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' No emptiness rule applies here even in Details view, so a Guid.Empty VATCode is still shown
    ''' under Notspecified.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region

#Region "Progressed From - tblContact"

#Region "Progressed From - Field : FirstName"
    ''' <summary>
    ''' The attribute names tblContact, yet the value is still read from ProgressedFrom_HireLK, so
    ''' that lookup object carries contact columns as well as hire columns.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> Public ReadOnly Property ProgressedFrom_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                ' Returns Nothing when there is no progressed-from hire. The _Visible getter
                ' treats that the same as an empty name.
                Return ProgressedFrom_HireLK?.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_FirstName_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_FirstName", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Details view hides a blank first name, using the same string rule as Tags.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' Example: FirstName Nothing or "" in Details view makes this return
                            ' False. FirstName "Ann" falls through to True.
                            If [ProgressedFrom_FirstName] = "" Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : LastName"
    ''' <summary>
    ''' Contact last name with a MaxLength of 30 given to the editor through the attribute. The
    ''' design-time placeholder is "(LastName Value)".
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)> Public ReadOnly Property ProgressedFrom_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return ProgressedFrom_HireLK?.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LastName_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_LastName", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Keyed on "ProgressedFrom_LastName". In Details view it hides when the name is blank or the
    ''' lookup is missing.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Details
                            ' The = "" test relies on VB treating Nothing as equal to an empty
                            ' string, so no separate null check is needed.
                            If [ProgressedFrom_LastName] = "" Then
                                Return False
                            End If
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : BlockAllCommunication"
    ''' <summary>
    ''' Kept as Nullable(Of Boolean), unlike the hire flags, so "not set" can be told apart from
    ''' False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property ProgressedFrom_BlockAllCommunication As System.Nullable(Of Boolean)
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer gets a definite False even though runtime values may be Nothing.
                Return False
            Else
                ' Not coalesced: a missing lookup or a null column reaches the binding as Nothing,
                ' so bound controls must accept a three-state value.
                Return ProgressedFrom_HireLK?.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_BlockAllCommunication_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_BlockAllCommunication", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Else
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' No HasValue check is made, so a Nothing value is still shown under Notspecified in every
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Progressed From - Field : Individual"
    ''' <summary>
    ''' Boolean contact flag, coalesced to False like the hire flags.
    ''' </summary>
    <VSEditor("tblContact", "Individual")> Public ReadOnly Property ProgressedFrom_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Example: ProgressedFrom_HireLK = Nothing gives Nothing from the read, and If()
                ' returns False.
                Return If(ProgressedFrom_HireLK?.Individual, False)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label for Individual, using the same override-then-language-string lookup as the other
    ''' fields, with key and fallback text both "Individual".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Individual_Label As String
        Get
            Dim tmpStr As String = ""
            If UserGetLabelDsc("ProgressedFrom_Individual", tmpStr) = False Then
                Return XperiosLanguage.GetLanguageString("Individual", "Individual")
            Else
                Return tmpStr
            End If
        End Get
    End Property
#End Region

#End Region

#End Region

#End Region

End Class
