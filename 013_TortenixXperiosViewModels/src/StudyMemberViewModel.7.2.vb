' Exposes read-only values for data binding, taken from two related lookup view models of a study
' member: the audition-applicant lookup and the debtor lookup. Most values come as a group of
' properties: the value itself, a _Label text, a _Visible flag and sometimes a _Formatted string.
' The _Visible and _Formatted properties read the value property, which in turn reads the lookup.
' Labels, visibility and formatting first ask the class's user hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserGetFormattedValue) and use the built-in rules only when a hook
' returns False or DefaultLogic. The one piece of state kept here is the cached debtor lookup
' behind Debtor_DebtorLK, which is checked against the Debtor key on every read, so debtor values
' can read as Nothing until a matching lookup is cached. In design mode each value property other
' than Debtor_DebtorLK returns a fixed placeholder instead of touching a lookup.
#Region "Imports statements"

Imports System.Globalization.CultureInfo
Imports System.Resources
Imports System.Threading.Thread

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Imports Zendevio.ViewModels


#End Region 'Imports statements

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region "Custom Code"

#End Region 'Custom Code

#Region "Fields and Properties"
#Region "Base Properties"

#Region "Base ViewModels"
#Region "Child ViewModels"

#End Region 'Child ViewModels

#Region "Parent ViewModels"

#End Region 'Parent ViewModels

#End Region 'Base ViewModels

#Region "Parent Properties - In Entity Relationship order"
#Region "Audition"


    ''' <summary>
    ''' Returns the audition description from the audition-applicant lookup, or Nothing when that
    ''' lookup is Nothing; the attribute names table tblAudition, column AuditionDsc and a MaxLength
    ''' of 100.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public ReadOnly Property AuditionApplicant_AuditionDsc As String
        Get
            Dim bRet As String
            Dim auditiontableValue As LKAuditionApplicantViewModel
            ' Design-time previews get a fixed placeholder string, so the designer never reads
            ' AuditionApplicant_AuditionApplicantLK.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(AuditionDsc Value)"
            End If
            ' The lookup is read once into a local, so the Nothing check and the field read below
            ' act on the same object.
            auditiontableValue = Me.AuditionApplicant_AuditionApplicantLK
            If auditiontableValue Is Nothing Then
                bRet = Nothing
            Else
                bRet = auditiontableValue.AuditionDsc
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_AuditionDsc
    ''' <summary>
    ''' When UserGetLabelDsc returns True, bRet is returned as it stands after that call; when it
    ''' returns False, the text comes from XperiosLanguage.GetLanguageString with key "AuditionDsc"
    ''' and the second argument "Audition". Every _Label property in this class follows this pattern
    ''' with its own key.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_AuditionDsc_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("AuditionApplicant_AuditionDsc", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_AuditionDsc_Label
    ''' <summary>
    ''' Visibility rule shared by the _Visible properties: HideCondition gives False, ShowCondition
    ''' gives True, DefaultLogic defers to ViewMode, and any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_AuditionDsc_Visible As Boolean
        Get
            Dim bRet As Boolean
            ' The hook is keyed by the full property name without the _Visible suffix, so renaming
            ' a property means the hook must be given the new name too.
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant_AuditionDsc")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        ' In Details mode an empty description hides the field. VB's = treats
                        ' Nothing as equal to "", so a missing lookup, which makes the value
                        ' Nothing, also hides it. Every other view mode shows the field.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' Return False If Empty
                            If Me.AuditionApplicant_AuditionDsc = "" Then
                                bRet = False
                            Else
                                bRet = True
                            End If
                        Case Else
                            bRet = True
                    End Select
                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'AuditionApplicant_AuditionDsc_Visible

    ''' <summary>
    ''' Service type key read from the audition-applicant lookup. Guid is a value type, so bRet =
    ''' Nothing yields the default Guid, not a null reference.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property AuditionApplicant_ServiceType As Guid
        Get
            Dim bRet As Guid
            Dim auditiontableValue As LKAuditionApplicantViewModel
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            auditiontableValue = Me.AuditionApplicant_AuditionApplicantLK
            ' A missing lookup falls through to the default Guid here; a design-time read returns
            ' the parsed placeholder instead.
            If auditiontableValue Is Nothing Then
                bRet = Nothing
            Else
                bRet = auditiontableValue.ServiceType
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_ServiceType
    ''' <summary>
    ''' This label and AuditionApplicant_ServiceTypeDsc_Label pass the same second argument,
    ''' "Service Type", and differ only in the key they pass.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceType_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("AuditionApplicant_ServiceType", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_ServiceType_Label
    ''' <summary>
    ''' Under DefaultLogic the inner Select has only Case Else, so the field is shown in every view
    ''' mode, Details included, whatever the key holds.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceType_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant_ServiceType")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        Case Else
                            bRet = True
                    End Select
                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'AuditionApplicant_ServiceType_Visible

    ''' <summary>
    ''' Same pattern as AuditionApplicant_AuditionDsc but reads ServiceTypeDsc. The attribute names
    ''' tblServiceType, yet the value still comes through the audition-applicant lookup.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc As String
        Get
            Dim bRet As String
            Dim auditiontableValue As LKAuditionApplicantViewModel
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If
            auditiontableValue = Me.AuditionApplicant_AuditionApplicantLK
            If auditiontableValue Is Nothing Then
                bRet = Nothing
            Else
                bRet = auditiontableValue.ServiceTypeDsc
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_ServiceTypeDsc
    ''' <summary>
    ''' Falls back to the key "ServiceTypeDsc" when the hook returns False.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("AuditionApplicant_ServiceTypeDsc", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_ServiceTypeDsc_Label
    ''' <summary>
    ''' Hidden in Details mode when the description is "" or Nothing, and shown in every other mode,
    ''' as for AuditionApplicant_AuditionDsc_Visible.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceTypeDsc_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant_ServiceTypeDsc")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' Return False If Empty
                            If Me.AuditionApplicant_ServiceTypeDsc = "" Then
                                bRet = False
                            Else
                                bRet = True
                            End If
                        Case Else
                            bRet = True
                    End Select
                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'AuditionApplicant_ServiceTypeDsc_Visible

    ''' <summary>
    ''' Byte category from the lookup. With no lookup, Nothing becomes 0; the design-time
    ''' placeholder is 1.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory As Byte
        Get
            Dim bRet As Byte
            Dim auditiontableValue As LKAuditionApplicantViewModel
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            End If
            auditiontableValue = Me.AuditionApplicant_AuditionApplicantLK
            ' Example: lookup Nothing gives 0; a lookup whose ServiceTypeCategory is 3 gives 3.
            If auditiontableValue Is Nothing Then
                bRet = Nothing
            Else
                bRet = auditiontableValue.ServiceTypeCategory
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_ServiceTypeCategory
    ''' <summary>
    ''' Falls back to the key "ServiceTypeCategory" when the hook returns False.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("AuditionApplicant_ServiceTypeCategory", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_ServiceTypeCategory_Label
    ''' <summary>
    ''' Always shown under DefaultLogic, so a 0 that comes from a missing lookup is still displayed
    ''' in Details mode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ServiceTypeCategory_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant_ServiceTypeCategory")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        Case Else
                            bRet = True
                    End Select
                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'AuditionApplicant_ServiceTypeCategory_Visible

    ''' <summary>
    ''' Academic year key from the audition-applicant lookup. As with AuditionApplicant_ServiceType,
    ''' a missing lookup gives the default Guid rather than a null.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblAudition", "AcademicYear")>
    Public ReadOnly Property AuditionApplicant_AcademicYear As Guid
        Get
            Dim bRet As Guid
            Dim auditiontableValue As LKAuditionApplicantViewModel
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            auditiontableValue = Me.AuditionApplicant_AuditionApplicantLK
            If auditiontableValue Is Nothing Then
                bRet = Nothing
            Else
                bRet = auditiontableValue.AcademicYear
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_AcademicYear
    ''' <summary>
    ''' Falls back to the key "AcademicYear" when the hook returns False.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_AcademicYear_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("AuditionApplicant_AcademicYear", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_AcademicYear_Label
    ''' <summary>
    ''' No Details-mode emptiness check, so under DefaultLogic this field is shown in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_AcademicYear_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant_AcademicYear")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        Case Else
                            bRet = True
                    End Select
                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'AuditionApplicant_AcademicYear_Visible

#End Region 'Audition

#Region "Pupil"

#End Region 'Pupil

#Region "Contact"

    ''' <summary>
    ''' First name from the audition-applicant lookup, or Nothing without one; the attribute names
    ''' tblContact with a MaxLength of 30.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AuditionApplicant_FirstName As String
        Get
            Dim bRet As String
            Dim auditiontableValue As LKAuditionApplicantViewModel
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            auditiontableValue = Me.AuditionApplicant_AuditionApplicantLK
            If auditiontableValue Is Nothing Then
                bRet = Nothing
            Else
                bRet = auditiontableValue.FirstName
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_FirstName
    ''' <summary>
    ''' Falls back to the key "FirstName" when the hook returns False.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_FirstName_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("AuditionApplicant_FirstName", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_FirstName_Label
    ''' <summary>
    ''' Same rule as the description fields: in Details mode a first name that is "" or Nothing
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_FirstName_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant_FirstName")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' Return False If Empty
                            If Me.AuditionApplicant_FirstName = "" Then
                                bRet = False
                            Else
                                bRet = True
                            End If
                        Case Else
                            bRet = True
                    End Select
                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'AuditionApplicant_FirstName_Visible

    ''' <summary>
    ''' Last name from the audition-applicant lookup, or Nothing without one; the attribute gives
    ''' MaxLength 30.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AuditionApplicant_LastName As String
        Get
            Dim bRet As String
            Dim auditiontableValue As LKAuditionApplicantViewModel
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            auditiontableValue = Me.AuditionApplicant_AuditionApplicantLK
            If auditiontableValue Is Nothing Then
                bRet = Nothing
            Else
                bRet = auditiontableValue.LastName
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_LastName
    ''' <summary>
    ''' Falls back to the key "LastName" when the hook returns False.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_LastName_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("AuditionApplicant_LastName", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_LastName_Label
    ''' <summary>
    ''' In Details mode an empty or missing last name hides the field; other modes always show it.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_LastName_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant_LastName")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' Return False If Empty
                            If Me.AuditionApplicant_LastName = "" Then
                                bRet = False
                            Else
                                bRet = True
                            End If
                        Case Else
                            bRet = True
                    End Select
                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'AuditionApplicant_LastName_Visible

    ''' <summary>
    ''' Boolean flag from the lookup. Nothing assigned to a Boolean is False, which is also the
    ''' design-time value, so an absent lookup and an unset flag both read as False.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication As Boolean
        Get
            Dim bRet As Boolean
            Dim auditiontableValue As LKAuditionApplicantViewModel
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            auditiontableValue = Me.AuditionApplicant_AuditionApplicantLK
            If auditiontableValue Is Nothing Then
                bRet = Nothing
            Else
                bRet = auditiontableValue.BlockAllCommunication
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_BlockAllCommunication
    ''' <summary>
    ''' Falls back to the key "BlockAllCommunication" when the hook returns False.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("AuditionApplicant_BlockAllCommunication", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_BlockAllCommunication_Label
    ''' <summary>
    ''' Always shown under DefaultLogic, so the False produced by a missing lookup is still
    ''' displayed in Details mode.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant_BlockAllCommunication")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        Case Else
                            bRet = True
                    End Select
                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'AuditionApplicant_BlockAllCommunication_Visible

#End Region 'Contact

#Region "SMSTypeLK"

#End Region 'SMSTypeLK

#Region "SMSPurposeLK"

#End Region 'SMSPurposeLK

#Region "AuditionApplicant_TransValue"

    ''' <summary>
    ''' Decimal taken from the lookup's TransValue. The attribute gives an empty table name, unlike
    ''' the table-bound fields above.
    ''' </summary>
    <Tortenix.Core.VSEditor("", "TransValue")>
    Public ReadOnly Property AuditionApplicant_TransValue As Decimal
        Get
            ' The design-mode check comes before bRet is declared, so design previews return 1D
            ' without reading the lookup.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Dim bRet As Decimal
            ' A Select Case True with a single Case True always runs its branch, so outside design
            ' mode the lookup is always read.
            Select Case True
                Case True ' Readonly
                    Dim tp As LKAuditionApplicantViewModel = Me.AuditionApplicant_AuditionApplicantLK
                    ' A missing lookup gives 0D, because Nothing assigned to a Decimal is its
                    ' default.
                    If tp Is Nothing Then
                        bRet = Nothing
                    Else
                        bRet = tp.TransValue
                    End If
            End Select
            Return bRet
        End Get
    End Property 'AuditionApplicant_TransValue

    ''' <summary>
    ''' When UserGetFormattedValue returns False, the value is formatted with the "c" currency
    ''' specifier. No format provider is passed, so the thread's current culture applies; for
    ''' example 1234.5 under en-US gives "$1,234.50".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_TransValue_Formatted As String
        Get
            Dim bRet = ""
            If Not UserGetFormattedValue("AuditionApplicant_TransValue", bRet) Then
                bRet = String.Format("{0:c}", AuditionApplicant_TransValue)
            End If
            Return bRet
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the key "TransValue" when the hook returns False.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_TransValue_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("AuditionApplicant_TransValue", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return bRet
        End Get
    End Property
    ''' <summary>
    ''' In Details mode a zero amount hides the field. Because a missing lookup also yields 0, an
    ''' absent lookup and a real zero behave the same: TransValue 0 in Details gives False, 12.5
    ''' gives True, and any other mode gives True.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_TransValue_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant_TransValue")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            If Me.AuditionApplicant_TransValue = 0 Then
                                bRet = False
                            Else
                                bRet = True
                            End If
                        Case Else
                            bRet = True
                    End Select
                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property

#End Region 'AuditionApplicant_TransValue

#Region "AuditionApplicant_PaidValue"

    ''' <summary>
    ''' Same pattern as AuditionApplicant_TransValue but reads PaidValue. A missing lookup gives 0D
    ''' and design mode gives 1D.
    ''' </summary>
    <Tortenix.Core.VSEditor("", "PaidValue")>
    Public ReadOnly Property AuditionApplicant_PaidValue As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Dim bRet As Decimal
            Select Case True
                Case True ' Readonly
                    Dim tp As LKAuditionApplicantViewModel = Me.AuditionApplicant_AuditionApplicantLK
                    If tp Is Nothing Then
                        ' Nothing assigned to the Decimal leaves 0D, which the _Visible rule below
                        ' treats like a real zero.
                        bRet = Nothing
                    Else
                        bRet = tp.PaidValue
                    End If
            End Select
            Return bRet
        End Get
    End Property 'AuditionApplicant_PaidValue

    ''' <summary>
    ''' Currency text for PaidValue from the current culture, used only when UserGetFormattedValue
    ''' returns False. Example: 0 under en-US gives "$0.00".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PaidValue_Formatted As String
        Get
            Dim bRet = ""
            If Not UserGetFormattedValue("AuditionApplicant_PaidValue", bRet) Then
                bRet = String.Format("{0:c}", AuditionApplicant_PaidValue)
            End If
            Return bRet
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the key "PaidValue" when the hook returns False.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PaidValue_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("AuditionApplicant_PaidValue", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return bRet
        End Get
    End Property
    ''' <summary>
    ''' In Details mode a PaidValue of 0, including one that comes from a missing lookup, hides the
    ''' field; other modes show it.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PaidValue_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant_PaidValue")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            If Me.AuditionApplicant_PaidValue = 0 Then
                                bRet = False
                            Else
                                bRet = True
                            End If
                        Case Else
                            bRet = True
                    End Select
                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property

#End Region 'AuditionApplicant_PaidValue

#End Region 'Parent Properties - In Entity Relationship order

#Region "Lookup Properties - In Entity Relationship order - One entry for each Parent Relationship"
#Region "StudyMember_CarerContactLK - Parent"
#Region "Lookup Property Extension"

    ''' <summary>
    ''' Cache for the debtor lookup. In this file it is touched only by Debtor_DebtorLK, which
    ''' compares its ID with the Debtor key on every read.
    ''' </summary>
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    ''' <summary>
    ''' Setting the lookup pushes its ID into Debtor. Reading it checks the cache against Debtor,
    ''' and every Debtor_* value below reads through this getter.
    ''' </summary>
    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            ' This getter has a side effect. When a debtor ID is set and the cached lookup is
            ' missing or belongs to another ID, it starts EnsureDebtor_DebtorLKLoadedAsync on
            ' the thread pool and does not wait for it. A lookup cached for another ID is
            ' dropped first, so the first read after Debtor changes gives Nothing.
            If (Debtor.HasValue) Then
                ' Each read that finds the cache empty or mismatched starts another
                ' EnsureDebtor_DebtorLKLoadedAsync. The Debtor_* properties each read this
                ' property, so one binding pass over them can start several loads while the cache
                ' is still Nothing.
                If ((Me.m_Debtor_DebtorLK Is Nothing) OrElse (Me.m_Debtor_DebtorLK.ID <> Debtor)) Then
                    Me.m_Debtor_DebtorLK = Nothing
                    Task.Run(AddressOf EnsureDebtor_DebtorLKLoadedAsync)
                End If
            Else
                ' With no Debtor key the cache is always cleared, so the lookup and every Debtor_*
                ' value read through it are Nothing.
                Me.m_Debtor_DebtorLK = Nothing
            End If
            Return Me.m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' The field is set first, even to Nothing. Setting Nothing leaves Debtor unchanged, so
            ' the next read with a Debtor value finds the cache empty and starts a load for that
            ' key again.
            Me.m_Debtor_DebtorLK = value
            If (Me.m_Debtor_DebtorLK IsNot Nothing) Then
                ' Debtor is written only when it is empty or differs from the new lookup's ID.
                ' Example: Debtor = A, set a lookup with ID B, and Debtor becomes B and a Modified
                ' flag is raised; set the same lookup again and nothing is flagged.
                If ((Not Debtor.HasValue) OrElse (Debtor.Value <> Me.m_Debtor_DebtorLK.ID)) Then
                    Debtor = Me.m_Debtor_DebtorLK.ID
                    ' When Attached() is True the change is flagged on ParentCollection; otherwise
                    ' it is flagged on this object.
                    If (Me.Attached()) Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If

        End Set
    End Property 'Debtor_DebtorLK
    ''' <summary>
    ''' Display name of the cached debtor lookup. Reading it goes through the Debtor_DebtorLK
    ''' getter, so it can start a load and return Nothing while no matching lookup is cached.
    ''' </summary>
    Public ReadOnly Property Debtor_DisplayName As String
        Get
            Dim bRet As String
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If
            Dim tp As LKDebtorViewModel = Debtor_DebtorLK
            If tp Is Nothing Then
                bRet = Nothing
            Else
                bRet = tp.DisplayName
            End If
            Return bRet
        End Get
    End Property 'Debtor_DisplayName

    ''' <summary>
    ''' Account number from the debtor lookup, or Nothing when none is cached; the attribute gives
    ''' MaxLength 30.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            Dim bRet As String
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            End If
            Dim tp As LKDebtorViewModel = Debtor_DebtorLK
            If tp Is Nothing Then
                bRet = Nothing
            Else
                bRet = tp.AccountNo
            End If
            Return bRet
        End Get
    End Property 'Debtor_AccountNo
    ''' <summary>
    ''' Falls back to the key "AccountNo" when the hook returns False.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("Debtor_AccountNo", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return bRet
        End Get
    End Property 'Debtor_AccountNo_Label
    ''' <summary>
    ''' In Details mode an empty or Nothing account number hides the field, and that includes the
    ''' time while the debtor lookup is not yet cached.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Debtor_AccountNo")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' Return False If Empty
                            If Me.Debtor_AccountNo = "" Then
                                bRet = False
                            Else
                                bRet = True
                            End If
                        Case Else
                            bRet = True
                    End Select
                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'Debtor_AccountNo_Visible

    ''' <summary>
    ''' One-character status code from the debtor lookup, or Nothing when none is cached.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            Dim bRet As String
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' The design-time placeholder is "C", which the _Formatted property below maps to
                ' "Closed".
                Return "C"
            End If
            Dim tp As LKDebtorViewModel = Debtor_DebtorLK
            If tp Is Nothing Then
                bRet = Nothing
            Else
                bRet = tp.DebtorStatus
            End If
            Return bRet
        End Get
    End Property 'Debtor_DebtorStatus
    ''' <summary>
    ''' Maps the one-letter status to English text: "C" gives "Closed", "H" gives "Held" and "N"
    ''' gives "Normal". Any other code, and Nothing, give "". These strings are fixed here and are
    ''' not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim bRet = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", bRet) Then
                ' Nothing arises when Debtor is empty or no matching lookup is cached yet.
                If Me.Debtor_DebtorStatus Is Nothing Then
                    bRet = ""
                Else
                    Select Case Me.Debtor_DebtorStatus
                        Case "C"
                            bRet = "Closed"
                        Case "H"
                            bRet = "Held"
                        Case "N"
                            bRet = "Normal"
                        ' Unknown codes give an empty string rather than the raw code.
                        Case Else
                            bRet = ""
                    End Select
                End If
            End If
            Return bRet
        End Get
    End Property 'Debtor_DebtorStatus_Formatted
    ''' <summary>
    ''' Falls back to the key "DebtorStatus" when the hook returns False.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return bRet
        End Get
    End Property 'Debtor_DebtorStatus_Label
    ''' <summary>
    ''' In Details mode a status that is "" or Nothing hides the field; other modes show it.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Debtor_DebtorStatus")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' Return False If Empty
                            If Me.Debtor_DebtorStatus = "" Then
                                bRet = False
                            Else
                                bRet = True
                            End If

                        Case Else
                            bRet = True

                    End Select

                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'Debtor_DebtorStatus_Visible
    ''' <summary>
    ''' Visibility of the Closed choice. There is no ViewMode check here, so DefaultLogic always
    ''' shows it and only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    ' DefaultLogic shows the choice in every view mode and for any current status.
                    bRet = True

                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'Debtor_DebtorStatus_Closed_Visible
    ''' <summary>
    ''' Visibility of the Held choice, with the same rule as the Closed choice under the hook name
    ''' "Debtor_DebtorStatus_Held".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    bRet = True

                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'Debtor_DebtorStatus_Held_Visible
    ''' <summary>
    ''' Visibility of the Normal choice, with the same rule under the hook name
    ''' "Debtor_DebtorStatus_Normal".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Dim bRet As Boolean
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    bRet = True

                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'Debtor_DebtorStatus_Normal_Visible

    ''' <summary>
    ''' Nullable date, so with no debtor lookup it is a null rather than a default date.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            Dim bRet As Date?
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim tp As LKDebtorViewModel = Debtor_DebtorLK
            If tp Is Nothing Then
                ' Assigning Nothing to a Date? leaves it without a value, so HasValue is False in
                ' the _Formatted property.
                bRet = Nothing
            Else
                bRet = tp.DebtAllowanceDate
            End If
            Return bRet
        End Get
    End Property 'Debtor_DebtAllowanceDate
    ''' <summary>
    ''' When UserGetFormattedValue returns False and a date exists, the text is a two-digit day, an
    ''' abbreviated month name and a two-digit year, with month names taken from CurrentUICulture
    ''' rather than the CurrentCulture used by the currency fields. With no date the text stays "".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim bRet = ""
            If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", bRet) Then
                If (Me.Debtor_DebtAllowanceDate.HasValue) Then
                    bRet = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DebtAllowanceDate)
                End If
            End If
            Return bRet
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the key "DebtAllowanceDate" when the hook returns False. This date has no
    ''' _Visible property in this file.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim bRet = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return bRet
        End Get
    End Property

#End Region 'Lookup Fields
#End Region 'StudyMember_CarerContactLK - Parent

#End Region 'Lookup Properties - In Entity Relationship order - One entry for each Parent Relationship

#End Region 'Base Properties

#Region "Custom Properties"

#End Region 'Custom Properties

#Region "Methods"

#Region "Base methods"

#End Region 'Base methods

#Region "Custom methods"

#End Region 'Custom methods

#End Region 'Methods

#End Region 'Fields and Properties

End Class 'StudyMemberViewModel
