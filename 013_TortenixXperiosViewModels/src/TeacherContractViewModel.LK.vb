' Adds to the teacher-contract view model its lookup lists, read-only projections of the linked
' teaching-contract lookup record with their labels and visibility flags, a weekly and annual time
' chart, and its load and save routines. Lookup lists come from the parent collection when one is
' set and from local fields otherwise, and LoadLookupsAsync fills them once per instance through
' the data proxies. BuildFTESummary reads TeachingContractViewModel, the FTE child collection and
' the teacher's diary entries, so those must be loaded before it runs. It rebuilds the 53 weekly
' rows, the condensed annual rows, the axis ticks and the three totals, and brackets the work with
' IsChartReady. GetItemAsync fetches the model and hands its child model lists to the three child
' collections through LoadLinkedTablesAsync, according to IncludeDependantsMask, before it clears
' Modified. SaveDataAsync runs the user hooks around the proxy update and then pushes a slim copy
' for synchronisation.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.LookupDomainModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks

Partial Public Class TeacherContractViewModel

    ''' <summary>
    ''' Local store that the getter uses only while the row has no parent collection; with a parent,
    ''' the getter returns the parent's shared list instead, while the setter writes this field
    ''' whether or not a parent is set.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.AcademicYearLK
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set
            ' The notification is raised under the name AcademicYear rather than AcademicYearLK,
            ' so bindings on that name re-read when the list is replaced.
            If ChangePropertyValue(m_AcademicYearLK, Value) Then
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' Resolution order: a sequence from GetAvailableLK wins when it is not Nothing;
            ' otherwise the full AcademicYearLK is narrowed by FilterLookup under the field name
            ' AcademicYear; with neither, Nothing is returned, so bindings must accept a null
            ' list. ToList builds a new list on each read.
            Dim vmList = GetAvailableLK(Of LKAcademicYearViewModel)()
            If vmList IsNot Nothing Then
                Return vmList.ToList()
            ElseIf AcademicYearLK IsNot Nothing Then
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            Else
                Return Nothing
            End If

        End Get
    End Property
    ''' <summary>
    ''' Same parent-or-local storage rule as the academic year list: the getter prefers
    ''' ParentCollection.AcademicYearTermLK, and the setter writes this field and notifies under
    ''' AcademicYearTerm.
    ''' </summary>
    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.AcademicYearTermLK
            Else
                Return m_AcademicYearTermLK
            End If
        End Get
        Set
            If ChangePropertyValue(m_AcademicYearTermLK, Value) Then
                RaisePropertyChanged("AcademicYearTerm")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            ' Same fallback order as AvailableAcademicYearLK, filtering under the field name
            ' AcademicYearTerm.
            Dim vmList = GetAvailableLK(Of LKAcademicYearTermViewModel)()
            If vmList IsNot Nothing Then
                Return vmList.ToList()
            ElseIf AcademicYearTermLK IsNot Nothing Then
                Return FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", AcademicYearTermLK)
            Else
                Return Nothing
            End If

        End Get
    End Property
    ''' <summary>
    ''' Parent-or-local storage as above; the change notification goes out under PayScale.
    ''' </summary>
    Private m_PayScaleLK As List(Of LKPayScaleViewModel)
    Public Property PayScaleLK As List(Of LKPayScaleViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.PayScaleLK
            Else
                Return m_PayScaleLK
            End If
        End Get
        Set
            If ChangePropertyValue(m_PayScaleLK, Value) Then
                RaisePropertyChanged("PayScale")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailablePayScaleLK As List(Of LKPayScaleViewModel)
        Get
            ' Same fallback order as AvailableAcademicYearLK, filtering under PayScale.
            Dim vmList = GetAvailableLK(Of LKPayScaleViewModel)()
            If vmList IsNot Nothing Then
                Return vmList.ToList()
            ElseIf PayScaleLK IsNot Nothing Then
                Return FilterLookup(Of LKPayScaleViewModel)("PayScale", PayScaleLK)
            Else
                Return Nothing
            End If

        End Get
    End Property
    ''' <summary>
    ''' Parent-or-local storage as above; NameOf(TeachingContract) evaluates to the text
    ''' TeachingContract, matching the Guid property of that name.
    ''' </summary>
    Private m_TeachingContractLK As List(Of LKTeachingContractViewModel)
    Public Property TeachingContractLK As List(Of LKTeachingContractViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.TeachingContractLK
            Else
                Return m_TeachingContractLK
            End If
        End Get
        Set
            If ChangePropertyValue(m_TeachingContractLK, Value) Then
                RaisePropertyChanged(NameOf(TeachingContract))
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableTeachingContractLK As List(Of LKTeachingContractViewModel)
        Get
            ' Same fallback order as AvailableAcademicYearLK, filtering under TeachingContract.
            Dim vmList = GetAvailableLK(Of LKTeachingContractViewModel)()
            If vmList IsNot Nothing Then
                Return vmList.ToList()
            ElseIf TeachingContractLK IsNot Nothing Then
                Return FilterLookup(Of LKTeachingContractViewModel)(NameOf(TeachingContract), TeachingContractLK)
            Else
                Return Nothing
            End If

        End Get
    End Property

    'NB THIS PROPERTY MUST BE ENABLED IN LookupViewModels.vb
    ''' <summary>
    ''' The Teacher Contract Name for the displayed Teaching Contract
    ''' </summary>
    <VSEditor("tblTeachingContract", "TeacherContractDsc", MaxLength:=50)>
    Public ReadOnly Property TeachingContract_TeacherContractDsc As String
        Get
            ' In the designer a fixed placeholder is shown; at run time the null-conditional
            ' access gives Nothing when TeachingContract_TeachingContractLK is Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherContractDsc Value)"
            Else
                Return TeachingContract_TeachingContractLK?.TeacherContractDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' LabelDsc for the TeacherContractDsc field
    ''' </summary>
    Public ReadOnly Property TeachingContract_TeacherContractDsc_Label As String
        Get
            Dim res As String = ""
            ' UserGetLabelDsc gets first say through its ByRef result; only when it returns False
            ' is the language string used, with the English text as fallback. Each _Label property
            ' below follows this pattern.
            If Not UserGetLabelDsc("TeachingContract_TeacherContractDsc", res) Then res = XperiosLanguage.GetLanguageString("TeacherContractDsc", "Teacher Contract")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the TeacherContractDsc field
    ''' </summary>
    Public ReadOnly Property TeachingContract_TeacherContractDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_TeacherContractDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user override, Normal mode shows the field only when it has text, and
                ' other modes always show it; since VB compares a Nothing string as equal to "", a
                ' missing lookup record hides it in Normal mode too.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, TeachingContract_TeacherContractDsc <> "", True)
                Case Else : Return False
            End Select
        End Get
    End Property
    'NB THIS PROPERTY MUST BE ENABLED IN LookupViewModels.vb
    ''' <summary>
    ''' The Contract Basis for the displayed Teaching Contract
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractBasis")>
    Public ReadOnly Property TeachingContract_ContractBasis As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                ' With no lookup record the basis is 0, the same code that formats as Claims, so
                ' an unresolved contract reads as claim-based here and in PayScaleVisible and
                ' FTEVisible.
                Return If(TeachingContract_TeachingContractLK Is Nothing, 0, TeachingContract_TeachingContractLK.ContractBasis)
            End If
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ContractBasis_Formatted() As String
        Get
            Dim res As String = ""
            If Not UserGetFormattedValue("TeachingContract_ContractBasis", res) Then
                ' Codes map 0 to Claims, 1 to Salaried and 2 to Sub Contract, and any other byte
                ' gives "". These texts are returned from inside the Select, so res is returned
                ' only when UserGetFormattedValue has supplied it.
                Select Case TeachingContract_ContractBasis

                    Case 0 : Return "Claims"

                    Case 1 : Return "Salaried"

                    Case 2 : Return "Sub Contract"

                    Case Else : Return ""

                End Select
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' LabelDsc for the ContractBasis field
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractBasis_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeachingContract_ContractBasis", res) Then res = XperiosLanguage.GetLanguageString("ContractBasis", "Contract Basis")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the ContractBasis field
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Both branches of the If give True, so without an override the field shows in
                ' every mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, True, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the ContractBasis_Claims Value
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractBasis_Claims_Visible As Boolean
        Get
            ' Per-option flags for the three basis values; each defaults to shown unless user code
            ' returns something other than Show or Notspecified.
            Select Case UserCodeCheckVisibility("TeachingContract_ContractBasis_Claims")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the ContractBasis_Salaried Value
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractBasis_Salaried_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractBasis_Salaried")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the ContractBasis_SubContract Value
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractBasis_SubContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractBasis_SubContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    'NB THIS PROPERTY MUST BE ENABLED IN LookupViewModels.vb
    ''' <summary>
    ''' The ContractRequiresSigning flag for the displayed Teaching Contract
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractRequiresSigning")>
    Public ReadOnly Property TeachingContract_ContractRequiresSigning As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' False when no lookup record is resolved.
                Return If(TeachingContract_TeachingContractLK Is Nothing, False, TeachingContract_TeachingContractLK.ContractRequiresSigning)
            End If
        End Get
    End Property

    ''' <summary>
    ''' LabelDsc for the ContractRequiresSigning field
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractRequiresSigning_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeachingContract_ContractRequiresSigning", res) Then res = XperiosLanguage.GetLanguageString("ContractRequiresSigning", "Contract Requires Signing")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the ContractRequiresSigning field
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractRequiresSigning_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractRequiresSigning")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, True, True)
                Case Else : Return False
            End Select
        End Get
    End Property
    'NB THIS PROPERTY MUST BE ENABLED IN LookupViewModels.vb
    ''' <summary>
    ''' The ContractSigningFrequency for the displayed Teaching Contract
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractSigningFrequency", MaxLength:=1)>
    Public ReadOnly Property TeachingContract_ContractSigningFrequency As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "F"
            Else
                ' Nothing when no lookup record is resolved; the design-time value F is one of the
                ' codes the _Formatted property handles.
                Return If(TeachingContract_TeachingContractLK Is Nothing, Nothing, TeachingContract_TeachingContractLK.ContractSigningFrequency)
            End If
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ContractSigningFrequency_Formatted() As String
        Get
            Dim res As String = ""
            If Not UserGetFormattedValue("TeachingContract_ContractSigningFrequency", res) Then
                ' F, T and Y map to FTEChange, Termly and Yearly; Nothing or any other text falls
                ' to Case Else and gives "".
                Select Case TeachingContract_ContractSigningFrequency

                    Case "F" : Return "FTEChange"

                    Case "T" : Return "Termly"

                    Case "Y" : Return "Yearly"

                    Case Else : Return ""

                End Select
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' LabelDsc for the ContractSigningFrequency field
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractSigningFrequency_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeachingContract_ContractSigningFrequency", res) Then res = XperiosLanguage.GetLanguageString("ContractSigningFrequency", "Contract Signing Frequency")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the ContractSigningFrequency field
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractSigningFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractSigningFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Same rule as the description field: in Normal mode an empty or Nothing frequency
                ' hides the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, TeachingContract_ContractSigningFrequency <> "", True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the ContractSigningFrequency_FTEChange Value
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractSigningFrequency_FTEChange_Visible As Boolean
        Get
            ' Option-level visibility for the three frequency codes, shown by default.
            Select Case UserCodeCheckVisibility("TeachingContract_ContractSigningFrequency_FTEChange")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the ContractSigningFrequency_Termly Value
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractSigningFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractSigningFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the ContractSigningFrequency_Yearly Value
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractSigningFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractSigningFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    'NB THIS PROPERTY MUST BE ENABLED IN LookupViewModels.vb
    ''' <summary>
    ''' The ContractDocumentName for the displayed Teaching Contract
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentName", MaxLength:=200)>
    Public ReadOnly Property TeachingContract_ContractDocumentName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContractDocumentName Value)"
            Else
                ' Nothing when no lookup record is resolved, and in Normal mode
                ' TeachingContract_ContractDocumentName_Visible then hides the field.
                Return TeachingContract_TeachingContractLK?.ContractDocumentName
            End If
        End Get
    End Property

    ''' <summary>
    ''' LabelDsc for the ContractDocumentName field
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractDocumentName_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeachingContract_ContractDocumentName", res) Then res = XperiosLanguage.GetLanguageString("ContractDocumentName", "Contract Document Name")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the ContractDocumentName field
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractDocumentName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractDocumentName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, TeachingContract_ContractDocumentName <> "", True)
                Case Else : Return False
            End Select
        End Get
    End Property
    'NB THIS PROPERTY MUST BE ENABLED IN LookupViewModels.vb
    ''' <summary>
    ''' The ContractDocumentMediaType for the displayed Teaching Contract
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentMediaType", MaxLength:=255)>
    Public ReadOnly Property TeachingContract_ContractDocumentMediaType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContractDocumentMediaType Value)"
            Else
                ' Nothing when no lookup record is resolved, which hides the field in Normal mode.
                Return TeachingContract_TeachingContractLK?.ContractDocumentMediaType
            End If
        End Get
    End Property

    ''' <summary>
    ''' LabelDsc for the ContractDocumentMediaType field
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractDocumentMediaType_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeachingContract_ContractDocumentMediaType", res) Then res = XperiosLanguage.GetLanguageString("ContractDocumentMediaType", "Contract Document Media Type")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the ContractDocumentMediaType field
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractDocumentMediaType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractDocumentMediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, TeachingContract_ContractDocumentMediaType <> "", True)
                Case Else : Return False
            End Select
        End Get
    End Property
    'NB THIS PROPERTY MUST BE ENABLED IN LookupViewModels.vb
    ''' <summary>
    ''' The ContractDocumentUploaded for the displayed Teaching Contract
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentUploaded")>
    Public ReadOnly Property TeachingContract_ContractDocumentUploaded As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' A fixed design-time sample date; at run time the nullable date is Nothing when
                ' no lookup record is resolved.
                Return CDate("01-Jan-2000")
            Else
                Return TeachingContract_TeachingContractLK?.ContractDocumentUploaded
            End If
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ContractDocumentUploaded_Formatted() As String
        Get
            Dim res As String = ""
            If Not UserGetFormattedValue("TeachingContract_ContractDocumentUploaded", res) Then
                ' With no user formatting and no date, res stays "" and that is returned;
                ' otherwise the date is rendered as day, abbreviated month name and two-digit year
                ' in the current UI culture.
                If TeachingContract_ContractDocumentUploaded.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeachingContract_ContractDocumentUploaded)
                End If
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' LabelDsc for the ContractDocumentUploaded field
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractDocumentUploaded_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeachingContract_ContractDocumentUploaded", res) Then res = XperiosLanguage.GetLanguageString("ContractDocumentUploaded", "Contract Document Uploaded")
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Visibility flag for the ContractDocumentUploaded field
    ''' </summary>
    Public ReadOnly Property TeachingContract_ContractDocumentUploaded_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractDocumentUploaded")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Date? is tested with IsNot Nothing, so in Normal mode the field stays hidden
                ' until an upload date exists.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, TeachingContract_ContractDocumentUploaded IsNot Nothing, True)
                Case Else : Return False
            End Select
        End Get
    End Property


#Region "Dependency Properties"

#Region "Lookup Property Overrides"


#End Region

#Region "Child Collection Property Overrides"
#End Region

#End Region

#Region "Other Properties"

    Public ReadOnly Property TeachingContract_Archive_Label As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("TeachingContract_Archive", res) Then res = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return res
        End Get
    End Property


    Public ReadOnly Property TeachingContract_Archive_Visible As Boolean
        Get
            ' Hide is listed explicitly, but Case Else also returns False, so only Show and
            ' Notspecified make the control visible.
            Select Case UserCodeCheckVisibility("TeachingContract_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return If(ViewMode = Enums.EditModeEnum.Normal, True, True)
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Whether the SelectTeachingContract button should be visible;  this is true for a new model that has not yet been saved
    ''' </summary>
    Public ReadOnly Property SelectTeachingContract_Visible As Boolean
        Get
            ' True only for a loaded model that has not yet been saved; a row with no ItemModel,
            ' or with an existing record, hides the button.
            Return (ItemModel IsNot Nothing AndAlso ItemModel.ObjectState = ObjectStateEnum.New)
        End Get
    End Property


    ''' <summary>
    ''' Claims label
    ''' </summary>
    Public ReadOnly Property Claims_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Claims_Label", "Claims")
        End Get
    End Property

    ''' <summary>
    ''' Contract label
    ''' </summary>
    Public ReadOnly Property Contract_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Contract_Label", "Contract")
        End Get
    End Property

    ''' <summary>
    ''' Sub-contract label
    ''' </summary>
    Public ReadOnly Property SubContract_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SubContract_Label", "Sub Contract")
        End Get
    End Property


    ''' <summary>
    ''' Present label
    ''' </summary>
    Public ReadOnly Property Present_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Present", "Present")
        End Get
    End Property

    ''' <summary>
    ''' Text describing the type of contract (archived or primary)
    ''' </summary>
    Public ReadOnly Property ContractType_Formatted As String
        Get
            ' Archive is tested first, so a contract that is both archived and primary shows as
            ' archived.
            If Archive Then
                Return "(Archived)"
            ElseIf PrimaryContract Then
                Return "(Primary Contract)"
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Colour for the type of contract (archived or primary)
    ''' </summary>
    Public ReadOnly Property ContractTypeColour As TortenixCoreEnums.StandardColoursEnum
        Get
            ' Same precedence as ContractType_Formatted: archived, then primary, then neither.
            If Archive Then
                Return TortenixCoreEnums.StandardColoursEnum.ForegroundContrast3
            ElseIf PrimaryContract Then
                Return TortenixCoreEnums.StandardColoursEnum.ForegroundContrast1
            Else
                Return TortenixCoreEnums.StandardColoursEnum.ForegroundContrast2
            End If
        End Get
    End Property


    ''' <summary>
    ''' Whether any pay scales should be visible - only for claim-based contracts
    ''' </summary>
    Public ReadOnly Property PayScaleVisible As Boolean
        Get
            ' Reads the parent view model's mode, so the row must be attached to a collection that
            ' has a ParentViewModel. While editing, pay scales show for any basis except 1
            ' (Salaried). In Normal mode at least one filtered pay scale must also exist, so a
            ' claims contract with no pay scales hides the section.
            If ParentCollection.ParentViewModel.ViewMode <> Enums.EditModeEnum.Normal Then
                ' need to display dropdown for assigning pay scale
                Return (TeachingContract_ContractBasis <> 1)
            Else
                Return (Me.TeacherPayScaleViewModelCollection.VmFilteredList.Count <> 0) AndAlso (TeachingContract_ContractBasis <> 1)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Whether any FTEs should be visible - only for salaried contracts
    ''' </summary>
    Public ReadOnly Property FTEVisible As Boolean
        Get
            ' Mirror image of PayScaleVisible: only basis 1 qualifies, and in Normal mode at least
            ' one filtered FTE record must also exist.
            If ParentCollection.ParentViewModel.ViewMode <> Enums.EditModeEnum.Normal Then
                ' need to display dropdown for assigning pay scale
                Return (TeachingContract_ContractBasis = 1)
            Else
                Return (Me.TeacherContractFTEViewModelCollection.VmFilteredList.Count <> 0) AndAlso (TeachingContract_ContractBasis = 1)
            End If
        End Get
    End Property


#End Region

#Region "Chart Properties"

#Region "Labels"


    ''' <summary>
    ''' Directed time label
    ''' </summary>
    Public ReadOnly Property DirectedTime_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DirectedTime_Label", "Directed Time")
        End Get
    End Property

    ''' <summary>
    ''' Contracted Weeks label
    ''' </summary>
    Public ReadOnly Property ContractedWeeks_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ContractedWeeks_Label", "Contracted Weeks")
        End Get
    End Property


    ''' <summary>
    ''' Total Scheduled Time label
    ''' </summary>
    Public ReadOnly Property TotalScheduledTime_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalScheduledTime_Label", "Total Scheduled Time")
        End Get
    End Property

    ''' <summary>
    ''' Total Contract Time label
    ''' </summary>
    Public ReadOnly Property TotalContractTime_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalContractTime_Label", "Total Contract Time")
        End Get
    End Property

    ''' <summary>
    ''' Total Claimed Time label
    ''' </summary>
    Public ReadOnly Property TotalClaimedTime_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalClaimedTime_Label", "Total Claimed Time")
        End Get
    End Property

    ''' <summary>
    ''' Annualised Values label
    ''' </summary>
    Public ReadOnly Property AnnualisedValues_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AnnualisedValues_Label", "Annualised Values")
        End Get
    End Property


#End Region

#Region "Totals and annualisations"

    ''' <summary>
    ''' Annualised total directed time
    ''' </summary>
    ''' <returns>directed time in minutes</returns>
    Public ReadOnly Property DirectedTime As Decimal
        Get
            ' Gives 0 when the teaching contract, its year collection or that collection's current
            ' year is missing; otherwise it sums the current year's ContactHours and
            ' OtherDirectedHours and converts the result to Decimal.
            If TeachingContractViewModel?.TeachingContractYearViewModelCollection?.CurrentListViewModel Is Nothing Then Return 0
            Return CDec(TeachingContractViewModel.TeachingContractYearViewModelCollection.CurrentListViewModel.ContactHours + TeachingContractViewModel.TeachingContractYearViewModelCollection.CurrentListViewModel.OtherDirectedHours)
        End Get
    End Property

    ''' <summary>
    ''' Annualised contracted weeks
    ''' </summary>
    ''' <returns>Total contracted weeks</returns>
    Public ReadOnly Property ContractedWeeks As Decimal
        Get
            ' Same null chain as DirectedTime, giving 0 when any link is missing.
            If TeachingContractViewModel?.TeachingContractYearViewModelCollection?.CurrentListViewModel Is Nothing Then Return 0
            Return CDec(TeachingContractViewModel.TeachingContractYearViewModelCollection.CurrentListViewModel.ContractedWeeks)
        End Get
    End Property


    ''' <summary>
    ''' The currently selected TeachingContractViewModel
    ''' </summary>
    Private m_TeachingContractViewModel As TeachingContractViewModel
    ''' <summary>
    ''' BuildFTESummary and the ContractBasis_*_Visible flags read the teaching contract from here,
    ''' so it must be assigned before the chart is built.
    ''' </summary>
    Public Property TeachingContractViewModel As TeachingContractViewModel
        Get
            Return m_TeachingContractViewModel
        End Get
        Set(value As TeachingContractViewModel)
            If ChangePropertyValue(m_TeachingContractViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lists of Year summary details with respect to Scheduled, Contract and Claimed FTEs
    ''' </summary>
    Private m_TeacherWeeklyFTESummaryList As IEnumerable(Of TeacherScheduleSummaryViewModel)
    ''' <summary>
    ''' Set only by BuildFTESummary: the 53 weekly rows, with index 0 being the first week of the
    ''' academic year.
    ''' </summary>
    Public ReadOnly Property TeacherWeeklyFTESummaryList As IEnumerable(Of TeacherScheduleSummaryViewModel)
        Get
            Return m_TeacherWeeklyFTESummaryList
        End Get
    End Property

    ''' <summary>
    ''' Set only by BuildFTESummary: one row per run of active weeks whose scheduled, contract and
    ''' claimed times stay the same.
    ''' </summary>
    Private m_TeacherAnnualFTESummaryList As List(Of TeacherScheduleSummaryViewModel)
    Public ReadOnly Property TeacherAnnualFTESummaryList As IEnumerable(Of TeacherScheduleSummaryViewModel)
        Get
            Return m_TeacherAnnualFTESummaryList
        End Get
    End Property

    ''' <summary>
    ''' Tick labels built by BuildFTESummary; left as they were when no teaching contract is set.
    ''' </summary>
    Private m_YAxisTicks As List(Of TickLabel)
    Public ReadOnly Property YAxisTicks As List(Of TickLabel)
        Get
            Return m_YAxisTicks
        End Get
    End Property

    ''' <summary>
    ''' Full bar height in drawing units; the totals bars and each weekly row scale to it, and tick
    ''' Y positions are fractions of it.
    ''' </summary>
    Public ReadOnly Property MaxVisualHeight As Integer
        Get
            Return 100
        End Get
    End Property
    Private m_IsChartReady As Boolean
    ''' <summary>
    ''' BuildFTESummary sets this False before rebuilding and True at the end, so views can hide the
    ''' chart while its rows are replaced.
    ''' </summary>
    Public Property IsChartReady As Boolean
        Get
            Return m_IsChartReady
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IsChartReady, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Contract Basis is salaried
    ''' </summary>
    Public ReadOnly Property ContractBasis_Salaried_Visible As Boolean
        Get
            ' Uses the teaching contract view model's basis, not the lookup projection above; 1
            ' means salaried.
            Return (TeachingContractViewModel IsNot Nothing AndAlso TeachingContractViewModel.ContractBasis = 1)
        End Get
    End Property

    ''' <summary>
    ''' Contract Basis is claim
    ''' </summary>
    Public ReadOnly Property ContractBasis_Claim_Visible As Boolean
        Get
            ' 0 means claim-based; False when no teaching contract is set.
            Return (TeachingContractViewModel IsNot Nothing AndAlso TeachingContractViewModel.ContractBasis = 0)
        End Get
    End Property


#Region "Progress Bar"

#Region "Values and Label"
    Private m_TotalScheduledTime As Integer
    ''' <summary>
    ''' Besides the value itself, the setter re-raises the formatted text and ScaledScheduledHeight,
    ''' which are derived from it.
    ''' </summary>
    Public Property TotalScheduledTime As Integer
        Get
            Return m_TotalScheduledTime
        End Get
        Set(value As Integer)
            If (ChangePropertyValue(m_TotalScheduledTime, value)) Then
                RaisePropertyChanged("TotalScheduledTime")
                RaisePropertyChanged("TotalScheduledTime_Formatted")
                RaisePropertyChanged("ScaledScheduledHeight")
            End If
        End Set
    End Property
    Public ReadOnly Property TotalScheduledTime_Formatted() As String
        Get
            ' Integer division and Mod split minutes into hours and minutes, e.g. 125 gives "2h
            ' 5m".
            Dim hours As Integer = TotalScheduledTime \ 60
            Dim minutes As Integer = TotalScheduledTime Mod 60
            Return $"{hours}h {minutes}m"
        End Get
    End Property

    Private m_TotalContractTime As Integer
    Public Property TotalContractTime As Integer
        Get
            Return m_TotalContractTime
        End Get
        Set(value As Integer)
            If (ChangePropertyValue(m_TotalContractTime, value)) Then
                RaisePropertyChanged("TotalContractTime")
                RaisePropertyChanged("TotalContractTime_Formatted")
                RaisePropertyChanged("ScaledContractHeight")
            End If
        End Set
    End Property
    Public ReadOnly Property TotalContractTime_Formatted() As String
        Get
            Dim hours As Integer = TotalContractTime \ 60
            Dim minutes As Integer = TotalContractTime Mod 60
            Return $"{hours}h {minutes}m"
        End Get
    End Property

    Private m_TotalClaimedTime As Integer
    Public Property TotalClaimedTime As Integer
        Get
            Return m_TotalClaimedTime
        End Get
        Set(value As Integer)
            If (ChangePropertyValue(m_TotalClaimedTime, value)) Then
                RaisePropertyChanged("TotalClaimedTime")
                RaisePropertyChanged("TotalClaimedTime_Formatted")
                RaisePropertyChanged("ScaledClaimHeight")
            End If
        End Set
    End Property
    Public ReadOnly Property TotalClaimedTime_Formatted() As String
        Get
            Dim hours As Integer = TotalClaimedTime \ 60
            Dim minutes As Integer = TotalClaimedTime Mod 60
            Return $"{hours}h {minutes}m"
        End Get
    End Property

    Public ReadOnly Property MaxTime As Integer
        Get
            ' The largest of the three totals, used as the common scale for the three bars.
            Return Math.Max(Math.Max(TotalScheduledTime, TotalContractTime), TotalClaimedTime)
        End Get
    End Property

    Public ReadOnly Property ScaledScheduledHeight As Double
        Get
            If (MaxTime = 0) Then Return 0.0
            ' Scales against the largest total, e.g. scheduled 600, contract 800 and claimed 0
            ' give MaxTime 800 and a height of 600 / 800 * 100 = 75; the zero check stops the
            ' division when all totals are 0.
            Return (CDbl(TotalScheduledTime) / CDbl(MaxTime)) * CDbl(MaxVisualHeight)
        End Get
    End Property

    Public ReadOnly Property ScaledContractHeight As Double
        Get
            If (MaxTime = 0) Then Return 0.0
            Return (CDbl(TotalContractTime) / CDbl(MaxTime)) * CDbl(MaxVisualHeight)
        End Get
    End Property

    Public ReadOnly Property ScaledClaimHeight As Double
        Get
            If (MaxTime = 0) Then Return 0.0
            Return (CDbl(TotalClaimedTime) / CDbl(MaxTime)) * CDbl(MaxVisualHeight)
        End Get
    End Property



    ''' <summary>
    ''' Contract time is preferred over claimed time; claimed time appears only when contract time
    ''' is 0 and claimed time is positive.
    ''' </summary>
    Public ReadOnly Property TotalTimeToolTip As String
        Get
            Dim hours As Integer = TotalScheduledTime \ 60
            Dim minutes As Integer = TotalScheduledTime Mod 60
            If TotalContractTime > 0 Then
                Dim chours As Integer = TotalContractTime \ 60
                Dim cminutes As Integer = TotalContractTime Mod 60
                Return $"Scheduled Time {hours} Hrs {minutes} Mins    Contracted Time {chours} Hrs {cminutes} Mins"
            ElseIf TotalClaimedTime > 0 Then
                Dim chours As Integer = TotalClaimedTime \ 60
                Dim cminutes As Integer = TotalClaimedTime Mod 60
                Return $"Scheduled Time {hours} Hrs {minutes} Mins    Claimed Time {chours} Hrs {cminutes} Mins"
            Else
                Return $"Scheduled Time {hours} Hrs {minutes} Mins"
            End If
        End Get
    End Property

#End Region

    Private m_FTEAdjustmentMessage As String
    ''' <summary>
    ''' Cleared at the start of BuildFTESummary and filled only when a salaried contract's scheduled
    ''' and contract totals drift apart.
    ''' </summary>
    Public Property FTEAdjustmentMessage As String
        Get
            Return m_FTEAdjustmentMessage
        End Get
        Set(value As String)
            If ChangePropertyValue(m_FTEAdjustmentMessage, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property
#End Region
#Region "Column Labels "
    Public ReadOnly Property WeekStart_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("WeekStart_ColLabel", "Week Start")
        End Get
    End Property

    Public ReadOnly Property WeekNo_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("WeekNo_ColLabel", "Week No")
        End Get
    End Property
    Public ReadOnly Property ScheduledTime_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("ScheduledTime_ColLabel", "Scheduled Time")
        End Get
    End Property
    Public ReadOnly Property ScheduledFTE_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("ScheduledFTE_ColLabel", "Scheduled FTE")
        End Get
    End Property
    Public ReadOnly Property ContractTime_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("ContractTime_ColLabel", "Contract Time")
        End Get
    End Property
    Public ReadOnly Property ContractFTE_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("ContractFTE_ColLabel", "Contract FTE")
        End Get
    End Property
    Public ReadOnly Property ClaimedTime_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("ClaimedTime_ColLabel", "Claimed")
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' The base handling runs first, and then dependent properties are re-announced. An archive or
    ''' primary change refreshes the contract-type text and colour. A new teaching contract
    ''' refreshes the pay-scale and FTE visibility, the description and the formatted basis.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case NameOf(PrimaryContract), NameOf(Archive)
                RaisePropertyChanged(NameOf(ContractTypeColour))
                RaisePropertyChanged(NameOf(ContractType_Formatted))
                Exit Select
            Case NameOf(TeachingContract)
                RaisePropertyChanged(NameOf(FTEVisible))
                RaisePropertyChanged(NameOf(PayScaleVisible))
                RaisePropertyChanged(NameOf(TeachingContract_TeacherContractDsc))
                RaisePropertyChanged(NameOf(TeachingContract_ContractBasis_Formatted))
                Exit Select
        End Select

    End Sub


    ''' <summary>
    ''' Both flags branch on edit mode, so they are re-announced before the base class handles the
    ''' mode change.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        RaisePropertyChanged(NameOf(PayScaleVisible))
        RaisePropertyChanged(NameOf(FTEVisible))
        MyBase.ViewModeChanged()
    End Sub


#Region "Methods for Populating Headers"

    ''' <summary>
    ''' Builds the weekly and annualised summaries of scheduled, contracted and claimed time
    ''' </summary>
    Public Sub BuildFTESummary()
        ' Marks the chart as not ready while rows are rebuilt; the last statement of the method
        ' sets it back to True.
        IsChartReady = False
        ' VB array bounds are inclusive, so weeks(52) holds 53 elements, indices 0 to 52.
        Dim weeks(52) As TeacherScheduleSummaryViewModel
        Dim annualList As New List(Of TeacherScheduleSummaryViewModel)
        FTEAdjustmentMessage = ""
        Dim contractTimeBeforeChange As Integer = 0
        Dim changeWeekStart As Date = Date.MinValue
        Dim remainingWorkingWeeks As Integer
        ' First day of the month after today; the first week starting on or after it becomes the
        ' point from which an FTE change is proposed.
        Dim nextMonth As Date = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(1)
        Dim yearVm As TeachingContractYearViewModel = Nothing

        If TeachingContractViewModel IsNot Nothing Then
            ' May be Nothing; the weekly rows are still created but get no contract figures, and
            ' the change-week pass is skipped.
            yearVm = TeachingContractViewModel.TeachingContractYearViewModelCollection.CurrentListViewModel
            ' Requires the teacher's activity plan collection to have an academic year lookup
            ' selected. The next statement moves the start back to a Sunday: for a Wednesday
            ' (DayOfWeek 3) it subtracts (3 - 0 + 7) Mod 7 = 3 days, and for a Sunday it subtracts
            ' 0.
            Dim weekStart As Date = ParentCollection.TeacherViewModel.ActivityPlanViewModelCollection.LKAcademicYearViewModel.YearStart
            ' start the weeks on the Sunday on or before the start of the year
            weekStart = weekStart.Date.AddDays(-((CInt(weekStart.DayOfWeek) - DayOfWeek.Sunday + 7) Mod 7))

            For week As Integer = 0 To 52
                weeks(week) = New TeacherScheduleSummaryViewModel With {.WeekNo = week + 1, .WeekStart = weekStart, .MaxVisualHeight = Me.MaxVisualHeight}
                If yearVm IsNot Nothing Then
                    ' Picks the FTE record for this teacher contract with the latest FTEDate
                    ' before the end of the week, that is, the one in force by the week's last
                    ' day; Nothing when none qualifies.
                    Dim fte As TeacherContractFTEViewModel = TeacherContractFTEViewModelCollection.VmList.OrderByDescending(Function(x) x.FTEDate).Where(Function(x) x.TeacherContract = TeacherContract AndAlso x.FTEDate < weekStart.AddDays(7)).FirstOrDefault()
                    ' WorkingWeeks is a bit mask with bit n set for working week n, and the shift
                    ' uses a Long (1L) so bits up to 52 fit; week 3, for example, tests the value
                    ' 8. Non-working weeks keep zero contract figures.
                    If yearVm IsNot Nothing AndAlso (yearVm.WorkingWeeks And (1L << week)) <> 0 Then
                        weeks(week).ContractFTE = If(fte Is Nothing, 0, fte.FTE)
                        ' Weekly directed minutes are DirectedHours * 60 / ContractedWeeks, e.g.
                        ' 390 hours over 39 weeks gives 600. ContractTime multiplies this by the
                        ' FTE, so FTE 0.5 gives 300 minutes, and it is 0 when no FTE record
                        ' applies.
                        weeks(week).DirectedTime = CDec(yearVm.DirectedHours * 60 / yearVm.ContractedWeeks)
                        weeks(week).ContractTime = CInt(If(fte Is Nothing OrElse yearVm Is Nothing, 0.0, fte.FTE * (yearVm.DirectedHours * 60 / yearVm.ContractedWeeks)))
                    End If
                End If
                weekStart = weekStart.AddDays(7)
            Next

            ' Diary entries count only when they are not deleted, are owned by this teacher, are
            ' not make-up sessions, are linked to this teacher contract and fall in the selected
            ' academic year. diary.WeekNo is used directly as the array index, so it must lie
            ' between 0 and 52. Each entry adds its Duration to scheduled time, and also to
            ' claimed time once PayClaimProcessed has a value.
            For Each diary In ParentCollection.TeacherViewModel.DiaryViewModelCollection.VmList.Where(Function(x) x.ObjectState <> ObjectStateEnum.Deleted AndAlso x.Owner = TeacherID AndAlso Not x.MakeUp AndAlso x.TeacherContract.HasValue AndAlso x.TeacherContract = TeacherContract AndAlso x.AcademicYear = ParentCollection.TeacherViewModel.ActivityPlanViewModelCollection.AcademicYear).OrderBy(Function(x) x.StartDateTime)
                weeks(diary.WeekNo).ScheduledTime += diary.Duration
                If diary.PayClaimProcessed.HasValue Then
                    weeks(diary.WeekNo).ClaimedTime += diary.Duration
                End If
            Next

            If yearVm IsNot Nothing Then
                Dim changeWeekNo As Integer
                For wk As Integer = 0 To 52
                    If weeks(wk).ScheduledTime <> 0 Then
                        ' Scheduled FTE is scheduled minutes over weekly directed minutes, rounded
                        ' to three places, e.g. 450 of 600 gives 0.75.
                        weeks(wk).ScheduledFTE = CSng(Math.Round(weeks(wk).ScheduledTime / (yearVm.DirectedHours * 60 / yearVm.ContractedWeeks), 3))
                    End If
                    ' Each row gets the same MaxTime, the largest scheduled, contract or claimed
                    ' value across all 53 weeks, so the weekly bars share one scale.
                    weeks(wk).MaxTime = weeks.Max(Function(x) Math.Max(CDec(Math.Max(x.ScheduledTime, x.ContractTime)), x.ClaimedTime))
                    ' The first week starting on or after nextMonth is the change week. Contract
                    ' minutes of the weeks before it are summed into contractTimeBeforeChange.
                    ' Working weeks from it onward, itself included, are counted in
                    ' remainingWorkingWeeks.
                    If changeWeekStart = Date.MinValue AndAlso weeks(wk).WeekStart >= nextMonth Then
                        changeWeekStart = weeks(wk).WeekStart
                        changeWeekNo = weeks(wk).WeekNo
                    End If
                    If changeWeekStart = Date.MinValue Then
                        contractTimeBeforeChange += weeks(wk).ContractTime
                    ElseIf (yearVm.WorkingWeeks And (1L << wk)) <> 0 Then
                        remainingWorkingWeeks += 1
                    End If
                Next
            End If

            ' Condenses the weeks: a week with scheduled or contract time starts a new annual row
            ' only when its contract, scheduled or claimed time differs from the last row added.
            ' Weeks with neither are skipped without resetting previous, so ten identical weeks,
            ' even split by an empty week, give one row.
            Dim previous As TeacherScheduleSummaryViewModel = Nothing
            Dim index As Integer = 0
            For Each item In weeks
                If item.ScheduledTime > 0 OrElse item.ContractTime > 0 Then
                    If previous Is Nothing OrElse item.ContractTime <> previous.ContractTime OrElse item.ScheduledTime <> previous.WeeklyScheduledTime OrElse item.ClaimedTime <> previous.ClaimedTime Then
                        previous = New TeacherScheduleSummaryViewModel With {.WeekNo = index + 1, .WeekStart = item.WeekStart, .WeeklyScheduledTime = item.ScheduledTime, .ScheduledTime = item.ScheduledTime, .ScheduledFTE = item.ScheduledFTE, .ContractTime = item.ContractTime, .DirectedTime = item.DirectedTime, .ContractFTE = item.ContractFTE, .ClaimedTime = item.ClaimedTime}
                        annualList.Add(previous)
                    End If
                End If
                index += 1
            Next

            ' build the y axis ticks
            Dim maxScale As Integer = weeks.Max(Function(x) Math.Max(x.ScheduledTime, x.ContractTime))
            Dim ticks As New List(Of TickLabel)
            ' Chooses the smallest interval that gives at most 10 steps up to maxScale, the
            ' largest weekly scheduled or contract time (claimed time is left out). For 700
            ' minutes, 700 \ 60 = 11 is too many and 700 \ 120 = 5 fits, so ticks fall every 120
            ' minutes. When no interval fits, 600 is kept.
            Dim intervals As Integer() = {15, 30, 60, 120, 180, 240, 300, 360, 480, 600}
            Dim tickInterval As Integer = intervals.Last()
            For Each interval In intervals
                If maxScale \ interval <= 10 Then
                    tickInterval = interval
                    Exit For
                End If
            Next
            ' Ticks run from 0 to maxScale; when maxScale is 0 only the zero tick is added, so the
            ' division below never meets a zero divisor. Labels show whole hours for intervals of
            ' an hour or more (240 gives "4h"), hours and minutes otherwise (90 gives "1h 30m"),
            ' and just minutes below an hour. Y is measured down from the top: for maxScale 700
            ' and tick 240, (700 - 240) / 700 * 100 is about 65.7.
            For tick As Integer = 0 To maxScale Step tickInterval
                If tick = 0 Then
                    ticks.Add(New TickLabel With {.Label = "", .Y = 0})
                Else
                    Dim hrs As Integer = tick \ 60
                    Dim mins As Integer = tick Mod 60
                    Dim labelText As String = $"{mins}m"
                    If hrs > 0 Then
                        If tickInterval >= 60 Then
                            labelText = $"{hrs}h"
                        Else
                            labelText = $"{hrs}h {mins}m"
                        End If
                    End If
                    Dim yPos As Double = (maxScale - tick) / maxScale * MaxVisualHeight
                    ticks.Add(New TickLabel With {.Label = labelText, .Y = yPos})
                End If
            Next
            m_YAxisTicks = ticks
        End If

        ' The weekly array and annual list are published even when no teaching contract is set,
        ' and a change notification follows for each chart property.
        m_TeacherWeeklyFTESummaryList = weeks
        RaisePropertyChanged(NameOf(TeacherWeeklyFTESummaryList))
        m_TeacherAnnualFTESummaryList = annualList
        RaisePropertyChanged(NameOf(TeacherAnnualFTESummaryList))
        RaisePropertyChanged(NameOf(YAxisTicks))
        RaisePropertyChanged(NameOf(ContractBasis_Salaried_Visible))
        RaisePropertyChanged(NameOf(ContractBasis_Claim_Visible))

        ' Totals over all 53 weeks; their setters also refresh the formatted text and a scaled
        ' height.
        TotalScheduledTime = weeks.Sum(Function(x) x.ScheduledTime)
        TotalContractTime = weeks.Sum(Function(x) x.ContractTime)
        TotalClaimedTime = CInt(weeks.Sum(Function(x) x.ClaimedTime))

        ' allow a tolerance of 1% between the scheduled and contracted time
        If ContractBasis_Salaried_Visible AndAlso remainingWorkingWeeks > 0 AndAlso Math.Abs(TotalScheduledTime - TotalContractTime) > TotalScheduledTime * 0.01 Then
            ' Example of the check above: scheduled 30000 against contract 29000 is a gap of 1000,
            ' above 300, so advice is given. The new weekly time spreads what is still needed over
            ' the remaining working weeks, e.g. (30000 - 18000 already contracted) / 20 weeks =
            ' 600 minutes.
            Dim newWeeklyTime As Single = CSng(Math.Round((TotalScheduledTime - contractTimeBeforeChange) / remainingWorkingWeeks, 0))
            FTEAdjustmentMessage = $"There is a difference between Scheduled and Contracted time.  To correct this you should change the time on this contract as from {nextMonth:MMMM} to {newWeeklyTime} minutes."
            If yearVm IsNot Nothing Then
                ' Converts the weekly minutes back to an FTE, e.g. 600 against 600 directed
                ' minutes a week gives 1.
                Dim newFTE As Single = CSng(Math.Round(newWeeklyTime / (yearVm.DirectedHours * 60 / yearVm.ContractedWeeks), 3))
                FTEAdjustmentMessage &= $" This will require an FTE of {newFTE}"
            End If
        End If

        IsChartReady = True
    End Sub

    ''' <summary>
    ''' Structure to represent a row in the y axis
    ''' </summary>
    Public Class TickLabel


        ''' <summary>
        ''' Text shown beside the axis; empty for the zero tick.
        ''' </summary>
        Public Property Label As String
        ''' <summary>
        ''' Distance from the top in MaxVisualHeight units.
        ''' </summary>
        Public Property Y As Double
    End Class
    ''' <summary>
    ''' Structure to represent a row in the annualised lists
    ''' </summary>
    Public Class TeacherScheduleSummaryViewModel
        Inherits BaseViewModel

        ''' <summary>
        ''' Copied from the outer view model for weekly rows only; annual rows leave this and
        ''' MaxTime at 0, so their scaled heights come out as 0.
        ''' </summary>
        Public Property MaxVisualHeight As Integer

        Public Property WeekStart As Date
        Public Property WeekNo As Integer
        Public Property ScheduledTime As Integer 'minutes
        ''' <summary>
        ''' Set only on annual rows, where BuildFTESummary compares it with the next week's
        ''' scheduled time.
        ''' </summary>
        Public Property WeeklyScheduledTime As Integer

        Public Property ScheduledFTE As Single
        Public Property ContractTime As Integer 'minutes (derived from FTE)
        Public Property ContractFTE As Single


        Public Property DirectedTime As Decimal
        Public Property MaxTime As Decimal
        ''' <summary>
        ''' Decimal, unlike the Integer times above, so the tooltip and the scaling convert it.
        ''' </summary>
        Public Property ClaimedTime As Decimal

        Public ReadOnly Property ForegroundColour As TortenixCoreEnums.StandardColoursEnum
            Get
                ' Below the contracted FTE uses ForegroundContrast1, above it uses
                ' ForegroundContrast5, and an equal value uses the standard colour.
                If ScheduledFTE < ContractFTE Then
                    Return TortenixCoreEnums.StandardColoursEnum.ForegroundContrast1
                ElseIf ScheduledFTE > ContractFTE Then
                    Return TortenixCoreEnums.StandardColoursEnum.ForegroundContrast5
                Else
                    Return TortenixCoreEnums.StandardColoursEnum.ForegroundSTD
                End If
            End Get
        End Property
        Public ReadOnly Property ToolTip As String
            Get

                Dim apStart As String = WeekStart.ToString("dd-MMM-yy")
                Dim sHrs As Integer = ScheduledTime \ 60
                Dim sMins As Integer = ScheduledTime Mod 60
                ' Same preference order as the outer TotalTimeToolTip, prefixed with the week
                ' start.
                If ContractTime > 0 Then
                    Dim chours As Integer = ContractTime \ 60
                    Dim cminutes As Integer = ContractTime Mod 60
                    Return $"Week Starting {apStart}    Scheduled Time {sHrs} Hrs {sMins} Mins    Contracted Time {chours} Hrs {cminutes} Mins"
                ElseIf ClaimedTime > 0 Then
                    ' Convert.ToInt64 rounds the Decimal before integer division, and Mod keeps
                    ' the Decimal remainder, e.g. 90 gives 1 Hrs 30 Mins.
                    Dim chours As Integer = CInt(Convert.ToInt64(ClaimedTime) \ 60)
                    Dim cminutes As Integer = CInt(ClaimedTime Mod 60)
                    Return $"Week Starting {apStart}    Scheduled Time {sHrs} Hrs {sMins} Mins    Claimed Time {chours} Hrs {cminutes} Mins"
                Else
                    Return $"Week Starting {apStart}    Scheduled Time {sHrs} Hrs {sMins} Mins"
                End If

            End Get
        End Property


        ''' <summary>
        ''' Scale values based on the largest (only applies to the weekly summary)
        ''' </summary>
        Public ReadOnly Property ScaledScheduledHeight As Double
            Get
                If (MaxTime = 0) Then Return 0.0
                ' Integer over Decimal gives a Decimal before conversion; the zero check covers
                ' annual rows, whose MaxTime is never set.
                Return CDbl(ScheduledTime / MaxTime * MaxVisualHeight)
            End Get
        End Property

        Public ReadOnly Property ScaledContractHeight As Double
            Get
                If (MaxTime = 0) Then Return 0.0
                Return CDbl(ContractTime / MaxTime * MaxVisualHeight)
            End Get
        End Property

        Public ReadOnly Property ScaledClaimHeight As Double
            Get
                If (MaxTime = 0) Then Return 0.0
                Return CDbl(ClaimedTime / MaxTime * MaxVisualHeight)
            End Get
        End Property

        'Handles scenario where both Schedule and Contract are 0, covers when bars don't record as rendering correctly
        Public ReadOnly Property ContractFTELine_Visible As Boolean
            Get
                Return (Me.ContractFTE <> 0)
            End Get
        End Property

    End Class


    ''' <summary>
    ''' LookupsLoaded is set before the first await, so a second call made while loading skips the
    ''' fetch and only runs LoadLookupsCompletedAsync. The four lookups are fetched one after
    ''' another, and a failed reply leaves an empty list rather than Nothing. Because of
    ''' ConfigureAwait(False), the assignments and notifications after each await may run off the
    ''' calling thread. The function returns True whenever it completes.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        'Ensure that all the lookup data for the embedded lookups are populated

        If Not LookupsLoaded Then
            LookupsLoaded = True
            Dim result As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("").ConfigureAwait(False)


            ' load lookups ahead of time as we need them for filters
            Dim ret = New List(Of LKAcademicYearViewModel)
            If result.Success Then
                For Each mdl In result.ModelList
                    ret.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = mdl})
                Next
                AcademicYearLK = ret
            Else
                AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            ' Announced by name so the Available list re-evaluates its fallback against the new
            ' list.
            RaisePropertyChanged(NameOf(AvailableAcademicYearLK))

            Dim result2 As ServerLKModelListReplyContext(Of LKAcademicYearTermModel) = Await New AcademicYearTermProxy(UseMaster, False).AcademicYearTermLookupAsync("").ConfigureAwait(False)


            ' load lookups ahead of time as we need them for filters
            Dim ret2 = New List(Of LKAcademicYearTermViewModel)
            If result2.Success Then
                For Each mdl In result2.ModelList
                    ret2.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = mdl})
                Next
                AcademicYearTermLK = ret2
            Else
                AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableAcademicYearTermLK))

            Dim result3 As ServerLKModelListReplyContext(Of LKPayScaleModel) = Await New PayScaleProxy(UseMaster, False).PayScaleLookupAsync("").ConfigureAwait(False)


            ' load lookups ahead of time as we need them for filters
            Dim ret3 = New List(Of LKPayScaleViewModel)
            If result3.Success Then
                For Each mdl In result3.ModelList
                    ret3.Add(New LKPayScaleViewModel With {.LKPayScaleModel = mdl})
                Next
                PayScaleLK = ret3
            Else
                PayScaleLK = New List(Of LKPayScaleViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailablePayScaleLK))

            Dim result4 As ServerLKModelListReplyContext(Of LKTeachingContractModel) = Await New TeachingContractProxy(UseMaster, False).TeachingContractLookupAsync("").ConfigureAwait(False)


            ' load lookups ahead of time as we need them for filters
            Dim ret4 = New List(Of LKTeachingContractViewModel)
            If result4.Success Then
                For Each mdl In result4.ModelList
                    ret4.Add(New LKTeachingContractViewModel With {.LKTeachingContractModel = mdl})
                Next
                TeachingContractLK = ret4
            Else
                TeachingContractLK = New List(Of LKTeachingContractViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableTeachingContractLK))

            ' Also re-announces TeachingContract_DisplayName once the teaching contract list is in
            ' place.
            RaisePropertyChanged("TeachingContract_DisplayName")
        End If

        ' Runs whether or not this call did the loading.
        Await LoadLookupsCompletedAsync()

        Return True
    End Function
#End Region

#End Region

#Region "Data Methods"

#Region "Child loaders and method overrides"

    ''' <summary>
    ''' Fetches this contract's pay scales once per instance; the flag is set after the await
    ''' without inspecting the reply, so later calls do nothing whatever the outcome.
    ''' PayScaleVisible is re-announced because its Normal-mode rule counts these records, and
    ''' EnsureItemLoadedAsync is awaited on the last item once it becomes current.
    ''' </summary>
    Public Async Function LoadPayScalesAsync() As Task

        If Not PayScalesLoaded Then
            Await TeacherPayScaleViewModelCollection.GetLookupByTeacherContractAsync(TeacherContract, True)

            PayScalesLoaded = True
            RaisePropertyChanged(NameOf(PayScaleVisible))

            ' set the current FTe to the last one in the collection (the latest)
            TeacherPayScaleViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentToLastItem)
            If TeacherPayScaleViewModelCollection.CurrentListViewModel IsNot Nothing Then
                Await TeacherPayScaleViewModelCollection.CurrentListViewModel.EnsureItemLoadedAsync()
            End If

        End If
    End Function

    ''' <summary>
    ''' Same once-only pattern for FTE records; FTEVisible is re-announced because its Normal-mode
    ''' rule counts them.
    ''' </summary>
    Public Async Function LoadContractFTEAsync() As Task

        If Not FTEsLoaded Then
            Await TeacherContractFTEViewModelCollection.GetItemsByTeacherContractAsync(TeacherContract, False)

            FTEsLoaded = True
            RaisePropertyChanged(NameOf(FTEVisible))
            ' set the current FTe to the last one in the collection (the latest)
            TeacherContractFTEViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentToLastItem)
            If TeacherContractFTEViewModelCollection.CurrentListViewModel IsNot Nothing Then
                Await TeacherContractFTEViewModelCollection.CurrentListViewModel.EnsureItemLoadedAsync()
            End If

        End If
    End Function


    ''' <summary>
    ''' Same once-only pattern for agreements, without loading the current item's details.
    ''' </summary>
    Public Async Function LoadContractAgreementsAsync() As Task

        If Not AgreementsLoaded Then
            Await TeacherContractAgreementViewModelCollection.GetItemsByTeacherContractAsync(TeacherContract, False)

            AgreementsLoaded = True
            ' set the current FTe to the last one in the collection (the latest)
            TeacherContractAgreementViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentToLastItem)
        End If
    End Function

    ''' <summary>
    ''' Looks only at the first activity plan in a snapshot of the list: both branches exit the
    ''' loop, so at most one year collection is loaded, for that plan's academic year.
    ''' </summary>
    Public Async Function LoadTeachingContract(LKAcademicYearViewModel As LKAcademicYearViewModel) As Task
        For Each activity As ActivityPlanViewModel In ParentCollection.TeacherViewModel.ActivityPlanViewModelCollection.VmList.ToList

            If activity.AcademicYearCollectionLoaded = False Then
                Await activity.TeacherViewModel.LoadYearCollectionAsync(activity.AcademicYear)
                Exit For
            Else
                Exit For

            End If
        Next
    End Function

    ''' <summary>
    ''' Fetches the model only when none is held; otherwise it returns a fresh ServerReplyContext
    ''' without contacting the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        If Me.ItemModel Is Nothing Then
            Dim result = Await GetItemAsync()
            Return result
        Else
            Return New ServerReplyContext
        End If

    End Function


    ''' <summary>
    ''' Reloads using this row's own TeacherContract ID, which comes from the lookup record when no
    ''' model is held.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(Me.TeacherContract, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored first because LoadLinkedTablesAsync reads the mask after the model arrives. When
        ' UpdateRequiredAsync says no update is needed, an empty reply is returned and nothing
        ' changes.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Await UpdateRequiredAsync() Then

            ' Only a detached row loads its own lookups; attached rows read the parent
            ' collection's lists.
            If ParentCollection Is Nothing Then
                ' need to load lookups

                LookupsLoaded = Await LoadLookupsAsync()
            End If

            'Load Model for this ID
            BeforeGetItem()
            ' BeforeGetItem runs before the proxy call, and the model is requested with the stored
            ' mask.
            Dim mRet = Await New TeacherContractProxy(UseMaster, False).GetTeacherContractModelAsync(ID, Me.IncludeDependantsMask)

            If mRet.Success Then

                ' A successful reply without a model is turned into a failure naming the ID.
                If mRet.Model Is Nothing Then
                    mRet.ResultInformation = ""
                    mRet.Success = False
                    mRet.ErrorContext = New ErrorContext($"TeacherContract with ID {ID} not found", "", "")
                    Return mRet.ToServerReplyContext

                Else
                    ' The model is assigned before LoadLinkedTablesAsync because that method reads
                    ' the child lists from ItemModel.
                    Me.ItemModel = mRet.Model
                    ' Load all linked tables
                    Dim ret = Await LoadLinkedTablesAsync()

                    Dim retAfter = Await AfterGetItemAsync()
                    ' Cleared last, after the model, the child lists and AfterGetItemAsync, so a
                    ' freshly loaded record is not left marked as changed.
                    Modified = False
                End If

            End If
            Return mRet.ToServerReplyContext
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Fetches each child set selected by IncludeDependantsMask from its collection and stores the
    ''' list on ItemModel; a nonzero bitwise And counts as True. The first failure shows an error
    ''' and returns that reply, so later child sets are not fetched. The Finally block disposes each
    ''' reply after its ModelList has been assigned.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        If Me.IncludeDependantsMask And TeacherContractDependantEnum.IncludeChildColTeacherPayScaleModels Then
            Await TeacherPayScaleViewModelCollection.LoadLookupsAsync()
            Dim ret1 = Await TeacherPayScaleViewModelCollection.InitialiseDataloadAsync()
            Dim childRet1 As ServerModelListReplyContext(Of TeacherPayScaleModel) = Await TeacherPayScaleViewModelCollection.GetItemsByTeacherContractAsync(Me.TeacherContract, False)
            Try
                If childRet1.Success = False Then
                    Me.DisplayErrorMessage("Get child TeacherPayScale records", childRet1.ErrorContext, True, Nothing)
                    Return childRet1.ToServerReplyContext
                Else
                    Me.ItemModel.TeacherPayScaleModels = childRet1.ModelList
                End If
            Finally
                If childRet1 IsNot Nothing Then childRet1.Dispose()
            End Try
        End If

        If Me.IncludeDependantsMask And TeacherContractDependantEnum.IncludeChildColTeacherContractFTEModels Then
            Await TeacherContractFTEViewModelCollection.LoadLookupsAsync()
            Dim ret2 = Await TeacherContractFTEViewModelCollection.InitialiseDataloadAsync()
            Dim childRet2 As ServerModelListReplyContext(Of TeacherContractFTEModel) = Await TeacherContractFTEViewModelCollection.GetItemsByTeacherContractAsync(Me.TeacherContract, False)
            Try
                If childRet2.Success = False Then
                    Me.DisplayErrorMessage("Get child TeacherContractFTE records", childRet2.ErrorContext, True, Nothing)
                    Return childRet2.ToServerReplyContext
                Else
                    Me.ItemModel.TeacherContractFTEModels = childRet2.ModelList
                End If
            Finally
                If childRet2 IsNot Nothing Then childRet2.Dispose()
            End Try
        End If

        If Me.IncludeDependantsMask And TeacherContractDependantEnum.IncludeChildColTeacherContractAgreementModels Then
            Await TeacherContractAgreementViewModelCollection.LoadLookupsAsync()
            Dim ret3 = Await TeacherContractAgreementViewModelCollection.InitialiseDataloadAsync()
            Dim childRet3 As ServerModelListReplyContext(Of TeacherContractAgreementModel) = Await TeacherContractAgreementViewModelCollection.GetItemsByTeacherContractAsync(Me.TeacherContract, False)
            Try
                If childRet3.Success = False Then
                    Me.DisplayErrorMessage("Get child TeacherContractAgreement records", childRet3.ErrorContext, True, Nothing)
                    Return childRet3.ToServerReplyContext
                Else
                    Me.ItemModel.TeacherContractAgreementModels = childRet3.ModelList
                End If
            Finally
                If childRet3 IsNot Nothing Then childRet3.Dispose()
            End Try
        End If

        ' Task.FromResult wraps a finished value, so this returns a new ServerReplyContext once
        ' every selected child set has been fetched.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' For each bit set in IncludeDependantsMask, builds child view models from the model lists
    ''' already on ItemModel and makes the last item of that collection current.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        If Me.IncludeDependantsMask And TeacherContractDependantEnum.IncludeChildColTeacherPayScaleModels Then
            Await TeacherPayScaleViewModelCollection.LoadDependantListAsync(Me.ItemModel.TeacherPayScaleModels)
            TeacherPayScaleViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentToLastItem)
        End If

        If Me.IncludeDependantsMask And TeacherContractDependantEnum.IncludeChildColTeacherContractFTEModels Then
            Await TeacherContractFTEViewModelCollection.LoadDependantListAsync(Me.ItemModel.TeacherContractFTEModels)
            TeacherContractFTEViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentToLastItem)
        End If

        If Me.IncludeDependantsMask And TeacherContractDependantEnum.IncludeChildColTeacherContractAgreementModels Then
            Await TeacherContractAgreementViewModelCollection.LoadDependantListAsync(Me.ItemModel.TeacherContractAgreementModels)
            TeacherContractAgreementViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentToLastItem)
        End If

        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Each stage runs only when the previous one succeeded, and the reply of the first failing
    ''' stage is returned. Modified is cleared and synchronisation data pushed only after the user
    ''' pre-hook, the proxy update and the user post-hook have all succeeded.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim mRet As ServerReplyContext
        mRet = Await BeforeUpdateUserCodeAsync()
        ' If succeeded carry on
        If mRet.Success Then
            ' Save to database
            Dim p = New TeacherContractProxy(UseMaster, False)
            mRet = Await p.UpdateTeacherContractModelAsync(Me.ItemModel)

            ' If succeeded carry on
            If mRet.Success Then
                mRet = Await AfterUpdateUserCodeAsync()

                ' If succeeded then mark as unmodified
                If mRet.Success Then
                    Me.Modified = False
                    ' Reuses the proxy that performed the update.
                    Await UpdateLKDataAsync(p)
                End If
            End If
        End If

        Return mRet

    End Function

    ''' <summary>
    ''' Sends a slim TeacherContractModel holding just the ID, teacher, teaching contract, primary
    ''' and archive fields when the model was added or modified. It sends a delete by ID when the
    ''' model was deleted, and nothing otherwise.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TeacherContractProxy As TeacherContractProxy) As Task

        If Me.ItemModel.WasAddedOrModified Then
            Dim lkModel As New TeacherContractModel With {.TeacherContract = Me.TeacherContract, .TeacherID = Me.TeacherID, .TeachingContract = Me.TeachingContract, .PrimaryContract = Me.PrimaryContract, .Archive = Me.Archive}
            Await TeacherContractProxy.UpdateTeacherContractToSyncAsync(True, lkModel)
        ElseIf Me.ItemModel.WasDeleted Then
            Await TeacherContractProxy.DeleteTeacherContractToSyncAsync(True, Me.TeacherContract)
        End If
    End Function

#End Region

#End Region

End Class
