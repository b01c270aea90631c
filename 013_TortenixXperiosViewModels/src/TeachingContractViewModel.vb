' Backs a record card for one teaching contract. Each contract field gets a value property plus
' label, tooltip, visibility and, for coded fields, formatted-text companions. Values are read
' from ItemModel when a full record is loaded, from the lookup view model when only that is
' present, or are fixed placeholders at design time. Setters go through ChangePropertyValue and
' then PropertyModified, which this class overrides to chain field rules. Loading runs
' InitialiseDataloadAsync (academic-year lookups, year collections, current academic year) and
' then GetItemAsync. Saving runs SaveDataAsync, which uploads any chosen PDF first, writes the
' contract through the proxy, updates lookup and sync copies, and then saves the year rows.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeachingContractViewModel
    Inherits RecordCardBaseViewModel(Of TeachingContractModel)


    ''' <summary>
    ''' Pairs each contract basis enum value with its display text and sorts by that text, not by
    ''' enum value, so a bound list appears in alphabetical order. The list is rebuilt on every
    ''' read.
    ''' </summary>
    Public ReadOnly Property ContractBasisEnums As IEnumerable(Of KeyValuePair(Of TeachingContractModel.ContractBasisEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of TeachingContractModel.ContractBasisEnum) _
                .OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Looks up the pair for the current ContractBasis byte. When ContractBasis is Nothing, the
    ''' lifted comparison gives Nothing, which the lambda turns into False. Nothing matches, and
    ''' FirstOrDefault returns a default pair whose Value is Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedContractBasis As KeyValuePair(Of TeachingContractModel.ContractBasisEnum, String)
        Get
            Return ContractBasisEnums.Where(
                Function(x)
                    Return x.Key = ContractBasis
                End Function).FirstOrDefault
        End Get
    End Property

    Public ReadOnly Property ContractBasis_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The user hook gets first say. Only when UserGetFormattedValue returns False does the
            ' fixed mapping below apply.
            If Not UserGetFormattedValue("ContractBasis", FormattedValue) Then
                ' The byte codes map as 0 → Claims, 1 → Salaried, 2 → Sub Contract. A Nothing
                ' basis makes each comparison Nothing, which If treats as False, so control falls
                ' to the Else branch and gives "". Any other byte, such as 3, also gives "". These
                ' texts are fixed English and are not passed through GetLanguageString.
                If ContractBasis = 0 Then
                    FormattedValue = "Claims"
                ElseIf ContractBasis = 1 Then
                    FormattedValue = "Salaried"
                ElseIf ContractBasis = 2 Then
                    FormattedValue = "Sub Contract"
                Else
                    FormattedValue = ""
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' The getter tries sources in order: the design-mode placeholder, the loaded ItemModel, then
    ''' the lookup view model's column of the same name; with none of them it returns Nothing. The
    ''' setter ignores Nothing and does nothing without an ItemModel, so binding cannot clear the
    ''' basis once it is set.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractBasis")>
    Public Property ContractBasis As Byte?
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            If ItemModel IsNot Nothing Then Return ItemModel.ContractBasis Else If LKTeachingContractViewModel IsNot Nothing Then Return LKTeachingContractViewModel.GetValue(Of Byte?)("ContractBasis") Else Return Nothing
        End Get
        Set(value As Byte?)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As Byte? = ItemModel.ContractBasis
                ' Change notifications for the value and its formatted text are raised only when
                ' ChangePropertyValue reports that the stored value really changed.
                If ChangePropertyValue(Of Byte)(ItemModel.ContractBasis, value.Value, "ContractBasis") Then
                    RaisePropertyChanged("ContractBasis")
                    RaisePropertyChanged("ContractBasis_Formatted")
                End If

                ' PropertyModified runs even when the value did not change. Every non-null
                ' assignment therefore reaches this class's override, which re-raises dependent
                ' visibility and forces ContractRequiresSigning to False when the basis is 1.
                PropertyModified("ContractBasis", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property ContractBasis_Label As String
        Get
            Dim LabelDsc As String = ""
            ' NameOf gives the key "ContractBasis" to the user label hook. When the hook supplies
            ' nothing, the language string with the same key is used, with the English text as its
            ' fallback.
            If Not UserGetLabelDsc(NameOf(ContractBasis), LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContractBasis", "Contract Basis")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContractBasis_Visible As Boolean
        Get
            ' This calls the overridden UserCodeCheckVisibility below. Basis is not one of the
            ' names it intercepts, so the base decides between Hide, Show and Notspecified.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContractBasis))
            ' Hide and Show are final. Notspecified shows the field in every view mode, and any
            ' other enum value hides it.
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim workingViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContractBasis_Claims_Visible As Boolean
        Get
            ' Visibility for the single Claims option uses the composite key
            ' "ContractBasis_Claims". That key is not intercepted by this class's override, so
            ' only the base hook can hide it; otherwise it shows.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContractBasis_Claims")
            Select Case CheckVisibility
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

    Public ReadOnly Property ContractBasis_Salaried_Visible As Boolean
        Get
            ' This is the same rule for the Salaried option, keyed "ContractBasis_Salaried".
            ' Choosing that option drives TeachingContractYear_Visible and clears the signing
            ' requirement.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContractBasis_Salaried")
            Select Case CheckVisibility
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

    Public ReadOnly Property ContractBasis_SubContract_Visible As Boolean
        Get
            ' This is the same rule for the Sub Contract option, keyed
            ' "ContractBasis_SubContract".
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContractBasis_SubContract")
            Select Case CheckVisibility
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

    Public ReadOnly Property ContractBasis_ToolTip As String
        Get
            ' An empty result, and in VB also a Nothing result, means no user tooltip. The
            ' language string with its English default then applies.
            Dim UserToolTip As String = UserDefinedToolTip("ContractBasis")
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("ContractBasis_ToolTip", "Defines the basis of the Contract")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute limits this to 255 characters. The Upload command sets it to the PDF
    ''' media type, and BeforeUpdateUserCodeAsync passes it as the content type when the file bytes
    ''' are stored.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentMediaType", MaxLength:=255)>
    Public Property ContractDocumentMediaType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContractDocumentMediaType Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ContractDocumentMediaType Else If LKTeachingContractViewModel IsNot Nothing Then Return LKTeachingContractViewModel.GetValue(Of String)("ContractDocumentMediaType") Else Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the previous media type stays in place.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ContractDocumentMediaType
                If ChangePropertyValue(Of String)(ItemModel.ContractDocumentMediaType, value, "ContractDocumentMediaType") Then
                    RaisePropertyChanged("ContractDocumentMediaType")
                End If

                PropertyModified("ContractDocumentMediaType", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property ContractDocumentMediaType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ContractDocumentMediaType), LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContractDocumentMediaType", "Contract Document Media Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContractDocumentMediaType_Visible As Boolean
        Get
            ' This field is not intercepted by this class's override, so it is not tied to
            ' ContractRequiresSigning the way the document name is.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContractDocumentMediaType))
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In view mode an empty value hides the field. VB's = "" is also True for
                    ' Nothing, so an absent value hides it too. In any other mode the field stays
                    ' visible so a value can be entered.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ContractDocumentMediaType = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContractDocumentMediaType_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ContractDocumentMediaType")
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("ContractDocumentMediaType_ToolTip", "Enter Contract Document Media Type")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Limited to 200 characters. The Upload command fills it with the chosen file's name without
    ''' its extension. ViewDocument uses it to name the temporary copy, and ShowToolBarTool shows
    ''' the view button only while it is non-empty.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentName", MaxLength:=200)>
    Public Property ContractDocumentName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContractDocumentName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ContractDocumentName Else If LKTeachingContractViewModel IsNot Nothing Then Return LKTeachingContractViewModel.GetValue(Of String)("ContractDocumentName") Else Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so assigning Nothing cannot clear the stored document
            ' name.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ContractDocumentName
                If ChangePropertyValue(Of String)(ItemModel.ContractDocumentName, value, "ContractDocumentName") Then
                    RaisePropertyChanged("ContractDocumentName")
                End If

                PropertyModified("ContractDocumentName", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property ContractDocumentName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ContractDocumentName), LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContractDocumentName", "Contract Document Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContractDocumentName_Visible As Boolean
        Get
            ' The override below returns Hide for this name whenever ContractRequiresSigning is
            ' False. The Notspecified branch, and its view-mode emptiness test, is reached only
            ' for contracts that require signing. For example, with signing required, view mode
            ' and an empty name, the result is False; in edit mode it is True.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContractDocumentName))
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ContractDocumentName = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContractDocumentName_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ContractDocumentName")
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("ContractDocumentName_ToolTip", "Enter Contract Document Name")
            End If
            Return UserToolTip
        End Get
    End Property

    Public ReadOnly Property ContractDocumentUploaded_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The value is formatted as a two-digit day, an abbreviated month name in the current
            ' UI culture, and a two-digit year. No date, or a user hook that supplies text, leaves
            ' this step out, and the result is "" or the hook's text.
            If Not UserGetFormattedValue("ContractDocumentUploaded", FormattedValue) Then
                If ContractDocumentUploaded.HasValue Then
                    FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContractDocumentUploaded)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' The getter passes a missing model date through as Nothing, and the lookup branch reads the
    ''' column as a nullable DateTime.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentUploaded")>
    Public Property ContractDocumentUploaded As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then If ItemModel.ContractDocumentUploaded.HasValue Then Return ItemModel.ContractDocumentUploaded Else Return Nothing Else If LKTeachingContractViewModel IsNot Nothing Then Return LKTeachingContractViewModel.GetValue(Of DateTime?)("ContractDocumentUploaded") Else Return Nothing
        End Get
        Set(value As Date?)
            ' Unlike the string setters, this one accepts Nothing. That is how
            ' ContractDocumentUploaded_IsChecked clears the date.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.ContractDocumentUploaded
                If ChangePropertyValue(Of Date?)(ItemModel.ContractDocumentUploaded, value, "ContractDocumentUploaded") Then
                    RaisePropertyChanged("ContractDocumentUploaded")
                    RaisePropertyChanged("ContractDocumentUploaded_Formatted")
                    ' Visibility depends on whether a date exists in view mode, so it is re-raised
                    ' together with the value and its formatted text.
                    RaisePropertyChanged("ContractDocumentUploaded_Visible")
                End If
                PropertyModified("ContractDocumentUploaded", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property ContractDocumentUploaded_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ContractDocumentUploaded), LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContractDocumentUploaded", "Contract Document Uploaded")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A checkbox view of the upload date: checked means a date is present. Checking stamps today's
    ''' date at midnight and unchecking clears it. Setting True again replaces an existing date with
    ''' today's.
    ''' </summary>
    Public Property ContractDocumentUploaded_IsChecked As Boolean
        Get
            Return ContractDocumentUploaded.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ContractDocumentUploaded.HasValue
            ' The CType is needed so that If infers Date? and can yield a null. Without it,
            ' Nothing would convert to the Date type of the other branch and store the minimum
            ' Date value instead of clearing the field.
            ContractDocumentUploaded = If(value, Date.Now.Date, CType(Nothing, Date?))
            RaisePropertyChanged("ContractDocumentUploaded_IsChecked")
            RaisePropertyChanged("ContractDocumentUploaded_Visible")
            ' This is recorded under the checkbox's own name with the old Boolean. The date setter
            ' above has already recorded its own change with the old date.
            PropertyModified("ContractDocumentUploaded_IsChecked", OldValue)
        End Set
    End Property

    Public ReadOnly Property ContractDocumentUploaded_Visible As Boolean
        Get
            ' This property is not intercepted by this class's override. In view mode it hides
            ' when no date has been recorded.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContractDocumentUploaded))
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ContractDocumentUploaded Is Nothing Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContractDocumentUploaded_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ContractDocumentUploaded")
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("ContractDocumentUploaded_ToolTip", "Enter Contract Document Uploaded")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' In the getter, the final Return Nothing yields False, because Nothing converts to the
    ''' default Boolean. The setter accepts any value while an ItemModel exists, and its
    ''' PropertyModified call triggers the frequency rule in this class's override.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractRequiresSigning")>
    Public Property ContractRequiresSigning As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.ContractRequiresSigning Else If LKTeachingContractViewModel IsNot Nothing Then Return LKTeachingContractViewModel.GetValue(Of Boolean)("ContractRequiresSigning") Else Return Nothing
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.ContractRequiresSigning
                ' Notifications follow only a real change. The PropertyModified call below still
                ' runs, so assigning True again, even without a change, resets the frequency to
                ' "Y".
                If ChangePropertyValue(Of Boolean)(ItemModel.ContractRequiresSigning, value, "ContractRequiresSigning") Then
                    RaisePropertyChanged("ContractRequiresSigning")
                End If

                PropertyModified("ContractRequiresSigning", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property ContractRequiresSigning_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ContractRequiresSigning), LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContractRequiresSigning", "Contract Requires Signing")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContractRequiresSigning_Visible As Boolean
        Get
            ' This is not intercepted by this class's override. The ContractBasis cascade
            ' re-raises this property so that any basis-dependent rule in the base hook is
            ' re-queried.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContractRequiresSigning))
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim workingViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContractRequiresSigning_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("ContractRequiresSigning")
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("ContractRequiresSigning_ToolTip", "Enter Contract Requires Signing")
            End If
            Return UserToolTip
        End Get
    End Property

    Public ReadOnly Property ContractSigningFrequency_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' The single-character codes map as F → FTEChange, T → Termly and Y → Yearly. A
            ' Nothing value, or any other character, gives "".
            If Not UserGetFormattedValue("ContractSigningFrequency", FormattedValue) Then
                If ContractSigningFrequency Is Nothing Then
                    FormattedValue = ""
                Else
                    Select Case ContractSigningFrequency
                        Case "F"
                            FormattedValue = "FTEChange"
                        Case "T"
                            FormattedValue = "Termly"
                        Case "Y"
                            FormattedValue = "Yearly"
                        Case Else
                            FormattedValue = ""
                    End Select

                End If
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Limited to one character, which matches the single-letter codes decoded in
    ''' ContractSigningFrequency_Formatted. The value becomes "Y" automatically when signing is made
    ''' required.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractSigningFrequency", MaxLength:=1)>
    Public Property ContractSigningFrequency As String
        Get
            If Bootstrapper.IsDesignMode Then Return "F"
            If ItemModel IsNot Nothing Then Return ItemModel.ContractSigningFrequency Else If LKTeachingContractViewModel IsNot Nothing Then Return LKTeachingContractViewModel.GetValue(Of String)("ContractSigningFrequency") Else Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored. An unsigned contract's frequency is therefore kept
            ' rather than cleared, and it is only hidden by the visibility override.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ContractSigningFrequency
                If ChangePropertyValue(Of String)(ItemModel.ContractSigningFrequency, value, "ContractSigningFrequency") Then
                    RaisePropertyChanged("ContractSigningFrequency")
                    RaisePropertyChanged("ContractSigningFrequency_Formatted")
                End If

                PropertyModified("ContractSigningFrequency", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property ContractSigningFrequency_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(ContractSigningFrequency), LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContractSigningFrequency", "Contract Signing Frequency")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContractSigningFrequency_Visible As Boolean
        Get
            ' The override below hides this field unless ContractRequiresSigning is True. Changing
            ' that flag raises this property so the UI re-evaluates it.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(ContractSigningFrequency))
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With signing required, the field hides in view mode when it is empty or
                    ' Nothing, and shows in edit mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ContractSigningFrequency = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContractSigningFrequency_FTEChange_Visible As Boolean
        Get
            ' Visibility for the FTEChange option uses the composite key
            ' "ContractSigningFrequency_FTEChange". The base hook alone can hide it.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContractSigningFrequency_FTEChange")
            Select Case CheckVisibility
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

    Public ReadOnly Property ContractSigningFrequency_Termly_Visible As Boolean
        Get
            ' This is the same rule for the Termly option, keyed
            ' "ContractSigningFrequency_Termly".
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContractSigningFrequency_Termly")
            Select Case CheckVisibility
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

    Public ReadOnly Property ContractSigningFrequency_Yearly_Visible As Boolean
        Get
            ' This is the same rule for the Yearly option, keyed
            ' "ContractSigningFrequency_Yearly". Yearly is the option that requiring signing
            ' selects automatically.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContractSigningFrequency_Yearly")
            Select Case CheckVisibility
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

    Public ReadOnly Property ContractSigningFrequency_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the language string.
            Dim UserToolTip As String = UserDefinedToolTip("ContractSigningFrequency")
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("ContractSigningFrequency_ToolTip", "Enter Contract Signing Frequency")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Limited to 50 characters. DisplayName uses this description when no user display name or
    ''' lookup view model is present.
    ''' </summary>
    <VSEditor("tblTeachingContract", "TeacherContractDsc", MaxLength:=50)>
    Public Property TeacherContractDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherContractDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.TeacherContractDsc Else If LKTeachingContractViewModel IsNot Nothing Then Return LKTeachingContractViewModel.GetValue(Of String)("TeacherContractDsc") Else Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the description can be emptied only by assigning "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.TeacherContractDsc
                If ChangePropertyValue(Of String)(ItemModel.TeacherContractDsc, value, "TeacherContractDsc") Then
                    RaisePropertyChanged("TeacherContractDsc")
                End If

                PropertyModified("TeacherContractDsc", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property TeacherContractDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(TeacherContractDsc), LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TeacherContractDsc", "Teacher Contract")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TeacherContractDsc_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TeacherContractDsc))
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This works like the other text fields: hidden in view mode when empty or
                    ' Nothing, otherwise shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If TeacherContractDsc = "" Then Return False Else Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherContractDsc_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("TeacherContractDsc")
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("TeacherContractDsc_ToolTip", "Enter Teacher Contract")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' This is the record's Guid key. The lookup branch reads it from the lookup's "ID" column, not
    ''' from a column named after the property. SetRecordID writes it, and it also names the stored
    ''' document and links year rows to this contract.
    ''' </summary>
    <VSEditor("tblTeachingContract", "TeachingContract")>
    Public Property TeachingContract As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.TeachingContract Else If LKTeachingContractViewModel IsNot Nothing Then Return LKTeachingContractViewModel.GetValue(Of Guid)("ID") Else Return Nothing
        End Get
        Set(value As Guid)
            ' The setter needs an ItemModel. Without one, SetRecordID has no effect.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.TeachingContract
                If ChangePropertyValue(Of Guid)(ItemModel.TeachingContract, value, "TeachingContract") Then
                    RaisePropertyChanged("TeachingContract")
                End If

                PropertyModified("TeachingContract", OldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property TeachingContract_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc(NameOf(TeachingContract), LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TeachingContract", "Teaching Contract")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property TeachingContract_Visible As Boolean
        Get
            ' This is not intercepted by this class's override. Notspecified always shows the key
            ' field.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TeachingContract))
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim workingViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeachingContract_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("TeachingContract")
            If UserToolTip = "" Then
                UserToolTip = XperiosLanguage.GetLanguageString("TeachingContract_ToolTip", "Enter Teaching Contract")
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' The GetAbbrv hook wins when it returns text. Otherwise the abbreviation comes from
    ''' DisplayName when no lookup view model is present, or from the lookup's own AbbrvDsc.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim WorkingAbbrv As String = GetAbbrv()
            If WorkingAbbrv = "" Then
                If LKViewModel Is Nothing Then
                    WorkingAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    WorkingAbbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return WorkingAbbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Precedence is the user display-name hook, then the lookup's DisplayName when a
            ' lookup view model exists, and otherwise TeacherContractDsc with Nothing turned into
            ' "".
            Dim WorkingDsc As String = GetDisplayName()
            If WorkingDsc = "" Then
                If LKViewModel Is Nothing Then
                    WorkingDsc = If(TeacherContractDsc Is Nothing, "", TeacherContractDsc)
                    ' Only a newly added model with an empty description shows "Adding New
                    ' Record". An existing record with an empty description yields "".
                    If WorkingDsc = "" Then If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then WorkingDsc = "Adding New Record"
                Else
                    WorkingDsc = LKViewModel.DisplayName
                End If
            End If
            Return WorkingDsc
        End Get
    End Property

    ''' <summary>
    ''' This is a typed view of LKViewModel. Nothing stays Nothing, while a lookup view model of any
    ''' other type makes CType throw an InvalidCastException.
    ''' </summary>
    Public ReadOnly Property LKTeachingContractViewModel As LKTeachingContractViewModel
        Get
            Return CType(LKViewModel, LKTeachingContractViewModel)
        End Get
    End Property

    Private Property ParentExtractViewModel() As TeachingContractViewModel

#Region " Initialisation "
    ''' <summary>
    ''' The parameterless constructor sets no root or parent and does not call InitialiseViewModel,
    ''' unlike the overload below.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Root, parent and the complex flag are all assigned before InitialiseViewModel runs, so they
    ''' are in place during initialisation.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' No lookup values are set here. The list lookups are loaded on demand by LoadListLookupsAsync
    ''' during InitialiseDataloadAsync.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The argument is declared as the interface, but it must be a TeachingContractViewModel at run
    ''' time, because it is converted to this class when assigned.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()

    End Sub


#End Region

    ''' <summary>
    ''' This goes through the TeachingContract setter. The ID is therefore stored only when an
    ''' ItemModel exists, and the change passes through PropertyModified.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.TeachingContract = ID
    End Sub


    ''' <summary>
    ''' The full academic-year lookup list. It stays Nothing until LoadListLookupsAsync succeeds for
    ''' it, and while it is non-null it is not loaded again.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)

    ''' <summary>
    ''' FilterLookup is applied under the "AcademicYear" key. The result is Nothing while the list
    ''' is not loaded, which the ?. in InitialiseDataloadAsync relies on.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            If AcademicYearLK IsNot Nothing Then
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    ''' <summary>
    ''' The full academic-year-term list. It loads once, in the same way as AcademicYearLK.
    ''' </summary>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)

    ''' <summary>
    ''' This is filtered under the "AcademicYearTerm" key, and is Nothing until the term list is
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearTermLK() As List(Of LKAcademicYearTermViewModel)
        Get
            If AcademicYearTermLK IsNot Nothing Then
                Return FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", AcademicYearTermLK)
            Else
                Return Nothing
            End If
        End Get

    End Property

    ''' <summary>
    ''' Holds the contract PDF bytes. They are read from the local file before upload, or downloaded
    ''' by ViewDocument. ViewDocument downloads only while this is Nothing, so once filled it acts
    ''' as a cache for this instance.
    ''' </summary>
    Public Property MediaData As Byte()
        Get
            Return m_MediaData
        End Get
        Set(Value As Byte())
            If ChangePropertyValue(Of Byte())(m_MediaData, Value, "") Then
                RaisePropertyChanged(NameOf(MediaData))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Lists the academic years whose year rows GetTeachingContractYear has already requested. It
    ''' is created in InitialiseDataloadAsync, so that method must run before
    ''' GetTeachingContractYear.
    ''' </summary>
    Private LoadedYears As List(Of Guid)

    ''' <summary>
    ''' The path of the PDF chosen by Upload. A non-empty value makes the next save upload the file.
    ''' Any non-Nothing value makes ViewDocument open this path directly instead of downloading.
    ''' </summary>
    Public Property LocalFileName As String
        Get
            Return m_LocalFileName
        End Get
        Set(Value As String)
            If ChangePropertyValue(Of String)(m_LocalFileName, Value, "") Then
                RaisePropertyChanged(NameOf(LocalFileName))
            End If
        End Set
    End Property

    ''' <summary>
    ''' An auto-property initialiser, so the language string is resolved once when the instance is
    ''' constructed, not on each read.
    ''' </summary>
    Public ReadOnly Property AcademicYearDetail_Label As String =
                                 XperiosLanguage.GetLanguageString("AcademicYearDetail_Label", "Academic Year Details")

    Public ReadOnly Property AcademicYear_Label As String =
                                 XperiosLanguage.GetLanguageString("AcademicYear_Label", "Academic Year")

    ''' <summary>
    ''' The academic year the card works in, picked in InitialiseDataloadAsync. New year rows use
    ''' it. The property is read-only and raises no change notification.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            Return m_AcademicYear_AcademicYearLK
        End Get
    End Property

    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel

    Public ReadOnly Property AcademicYear_ToolTip As String =
                                 XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Select Academic Year")

    ''' <summary>
    ''' Both collections are created in InitialiseDataloadAsync with this instance as root and
    ''' parent. Members that use them depend on that having run.
    ''' </summary>
    Public Property TeachingContractYearViewModelCollection As TeachingContractYearViewModelCollection

    Public Property TeachingContractYearAllowanceViewModelCollection As TeachingContractYearAllowanceViewModelCollection

    ''' <summary>
    ''' The predicate accepts every item, so the result is VmList's first element. It is Nothing
    ''' when the list is empty or the collection has not been created.
    ''' </summary>
    Public ReadOnly Property FilteredTeachingContractYearViewModel() As TeachingContractYearViewModel
        Get
            'This window only displays one year at a time. Always display the first year relevant to this contract
            If TeachingContractYearViewModelCollection Is Nothing Then Return Nothing
            Return TeachingContractYearViewModelCollection.VmList.Where(
                Function(x As TeachingContractYearViewModel)
                    Return True
                End Function).FirstOrDefault
        End Get
    End Property

    ''' <summary>
    ''' The predicate accepts every item, so this is the full allowance list. The collection must
    ''' already exist.
    ''' </summary>
    Public ReadOnly Property FilteredTeachingContractYearAllowancesViewModel() As IEnumerable(Of TeachingContractYearAllowanceViewModel)
        Get
            'All allowances
            Return TeachingContractYearAllowanceViewModelCollection.VmList.Where(
                Function(x As TeachingContractYearAllowanceViewModel)
                    Return True
                End Function)

        End Get
    End Property

    ''' <summary>
    ''' Year details show only for basis 1, Salaried in the formatted mapping. A Nothing basis gives
    ''' False. The ContractBasis cascade raises this property.
    ''' </summary>
    Public ReadOnly Property TeachingContractYear_Visible As Boolean
        Get
            Return If(ContractBasis Is Nothing, False, ContractBasis = 1)
        End Get
    End Property

    Private m_MediaData As Byte()
    Private m_LocalFileName As String

    ''' <summary>
    ''' The base bookkeeping runs first, then the field rules. Choosing basis 1 raises both
    ''' visibilities and sets ContractRequiresSigning to False. That setter re-enters this method
    ''' under ContractRequiresSigning, which raises frequency visibility and, since the flag is
    ''' False, leaves the frequency alone.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case NameOf(ContractBasis)
                RaisePropertyChanged(NameOf(ContractRequiresSigning_Visible))
                RaisePropertyChanged(NameOf(TeachingContractYear_Visible))

                ' A Nothing basis makes this comparison Nothing, which If treats as False, so
                ' nothing is forced.
                If ContractBasis = 1 Then
                    ContractRequiresSigning = False
                End If
            Case NameOf(ContractRequiresSigning)
                RaisePropertyChanged(NameOf(ContractSigningFrequency_Visible))
                ' Each assignment of True, changed or not, sets the frequency to "Y" and
                ' overwrites any other code that was chosen.
                If ContractRequiresSigning Then
                    ContractSigningFrequency = "Y"
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Frequency and document name get Notspecified when signing is required, leaving the decision
    ''' to their own view-mode checks, and Hide otherwise. Media type and upload date are not listed
    ''' here, so they do not follow the signing flag.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case NameOf(ContractSigningFrequency), NameOf(ContractDocumentName)
                If ContractRequiresSigning Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
        End Select

        Return MyBase.UserCodeCheckVisibility(PropertyName)
    End Function

    ''' <summary>
    ''' Entering edit mode with no year row creates one, so the year details always have a record to
    ''' edit. Other modes do nothing here.
    ''' </summary>
    Public Overrides Sub AfterViewModeChanged()

        If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            If FilteredTeachingContractYearViewModel Is Nothing Then
                CreateTeachingContractYear()
            End If
        End If

    End Sub

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base result is discarded. The separator and the two document tools are appended to
        ' ToolBarItems after this call.
        MyBase.DefineMenuToolBar()

        'Add Tools to the toolbar
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ' The visibility lambdas call ShowToolBarTool each time they are evaluated. The buttons
        ' therefore follow the current mode, flag and document name without the toolbar being
        ' rebuilt.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Upload", .ToolBarToolTip = XperiosLanguage.GetLanguageString("UploadTeachingContract_ToolTip", "Upload a copy of your Teaching Contract"), .ButtonPath = "Upload", .ToolBarItemVisibleAction = Function() ShowToolBarTool("Upload")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ViewDocument", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ViewTeachingContract_ToolTip", "View a copy of your uploaded Teaching Contract"), .ButtonPath = "ViewDocument", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewDocument")})

        Return ToolBarItems
    End Function

    ''' <summary>
    ''' Upload shows only in edit mode on a contract that requires signing. ViewDocument shows
    ''' whenever a document name is present, in any mode; VB's &lt;&gt; "" is False for Nothing as
    ''' well. Other keys go to the base.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "Upload"
                Return Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso ContractRequiresSigning
            Case "ViewDocument"
                Return ContractDocumentName <> ""
            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select
    End Function

#Region " Base Functions "

    ''' <summary>
    ''' The ID is stored first because the overload it delegates to reads Me.ID for the fetch.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' If UpdateRequiredAsync says no reload is needed, an empty reply is returned and the current
    ''' model stays. Otherwise lookups are marked loaded, BeforeGetItem runs, and the model is
    ''' fetched.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
        Me.LookupsLoaded = Await LoadLookupsAsync()


        BeforeGetItem()

        Dim DP As New TeachingContractProxy(UseMaster, False)
        Dim MR As ServerModelReplyContext(Of TeachingContractModel) = Await DP.GetTeachingContractModelAsync(ID)
        With MR
            If .Success Then
                ' A successful call that finds no record is turned into a failure carrying a
                ' not-found error that names the ID.
                If .Model Is Nothing Then
                    .ResultInformation = ""
                    .Success = False
                    .ErrorContext = New ErrorContext($"TeachingContract with ID {ID} not found", "", "")
                    Return .ToServerReplyContext
                End If
                ' The model is assigned before the linked-table and after-load steps, because the
                ' properties those steps read come from ItemModel.
                ItemModel = .Model

                Await LoadLinkedTablesAsync()

                Await AfterGetItemAsync()
                ' Modified is cleared last, so changes made while loading do not leave a freshly
                ' loaded record marked as edited.
                Modified = False

            End If

            Return .ToServerReplyContext
        End With


    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' An existing lookup view model is kept, and an empty reply comes back without a server
        ' call.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext '(No Need To Reload)

        Using DP = New TeachingContractProxy(UseMaster, False)

            Dim MR As ServerLKModelReplyContext(Of LKTeachingContractModel) =
                Await DP.TeachingContractLookupItemAsync(ID)
            With MR
                If .Success Then
                    ' The lookup view model is set only on success, and it is followed by the
                    ' lookup load.
                    LKViewModel = New LKTeachingContractViewModel With {
                            .LKTeachingContractModel = MR.Model
                        }
                    Await LoadLookupsAsync()
                End If
                Return .ToServerReplyContext
            End With
        End Using

    End Function

    ''' <summary>
    ''' No linked tables are loaded. Year rows are fetched separately through
    ''' GetTeachingContractYear.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' The save flow is: the process-level hook, then the pre-update hook that uploads any chosen
    ''' PDF, then the contract write, the post-update hook, lookup and sync updates, and finally the
    ''' year rows. A failed pre-update hook returns at once, so the record is not written without
    ''' its document.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()

        Dim DP As TeachingContractProxy = Nothing

        If ServerReply.Success Then
            DP = New TeachingContractProxy(UseMaster, False)

            'Update TeachingContract
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ServerReply = Await BeforeUpdateUserCodeAsync()
                If ServerReply.Success = False Then Return ServerReply

                ' UpdateStages is raised before the server call and UpdateProgress after it, so a
                ' progress display can count stages started against stages finished.
                UpdateStages += 1
                ServerReply = Await DP.UpdateTeachingContractModelAsync(ItemModel)

                UpdateProgress += 1

                If ServerReply.Success Then
                    ServerReply = Await AfterUpdateUserCodeAsync()

                    If ServerReply.Success Then
                        Modified = False
                        'Update the Lookup view of TeachingContract if it is loaded
                        Dim VMLK As LKTeachingContractViewModelCollection = Nothing
                        ' The console's lookup collection is used only when it holds teaching
                        ' contracts. Otherwise VMLK stays Nothing and UpdateLKDataAsync only
                        ' updates the sync copy.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKTeachingContractViewModelCollection Then VMLK = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKTeachingContractViewModelCollection)

                        ' This runs before AcceptAllChanges because it branches on the model's
                        ' WasAdded, WasAddedOrModified and WasDeleted state.
                        Await UpdateLKDataAsync(DP, VMLK)

                        If VMLK IsNot Nothing Then VMLK.RefreshLookupList()

                        RaisePropertyChanged("LKViewModel")

                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            If ServerReply.Success Then
                ServerReply = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' An added or modified contract is first copied into a fresh model and written to the sync
    ''' copy. If a lookup collection was given, the lookup row is fetched again: an added contract
    ''' gets a new lookup view model that becomes current, and a modified one has its matching
    ''' entry's model replaced.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TeachingContractProxy As TeachingContractProxy, LKTeachingContractViewModelCollection As LKTeachingContractViewModelCollection) As Task
        'Update LKViewModel if the current model is being used as a LK and changes have been made
        If ItemModel.WasAddedOrModified() Then
            Dim MR As ServerLKModelReplyContext(Of LKTeachingContractModel)
            Dim LKTeachingContractModel As New TeachingContractModel With {
                .TeachingContract = Me.TeachingContract,
                .TeacherContractDsc = Me.TeacherContractDsc,
                .ContractBasis = Me.ContractBasis.Value,
                .ContractRequiresSigning = Me.ContractRequiresSigning,
                .ContractSigningFrequency = Me.ContractSigningFrequency,
                .ContractDocumentName = Me.ContractDocumentName,
                .ContractDocumentMediaType = Me.ContractDocumentMediaType,
                .ContractDocumentUploaded = Me.ContractDocumentUploaded,
                .Archive = Me.Archive
            }
            Await TeachingContractProxy.UpdateTeachingContractToSyncAsync(True, LKTeachingContractModel)

            If LKTeachingContractViewModelCollection IsNot Nothing Then
                MR = Await TeachingContractProxy.TeachingContractLookupItemAsync(Me.TeachingContract)
                If MR.Success AndAlso MR.Model IsNot Nothing Then
                    Dim NewLKTeachingContractModel As LKTeachingContractModel = MR.Model
                    'Add or Update LK
                    If ItemModel.WasAdded Then
                        ' Without a lookup list there is nothing to add to, so the method returns
                        ' after the sync update.
                        If LKTeachingContractViewModelCollection.VMLK Is Nothing Then Return
                        Dim NewLKViewModel As New LKTeachingContractViewModel With {
                            .LKTeachingContractModel = NewLKTeachingContractModel
                        }
                        LKTeachingContractViewModelCollection.VMLK.Add(NewLKViewModel)
                        Await LKTeachingContractViewModelCollection.SetCurrentLKViewModelAsync(NewLKViewModel)
                    Else
                        If LKTeachingContractViewModelCollection Is Nothing OrElse LKTeachingContractViewModelCollection.VMLK Is Nothing Then Return
                        ' An entry matches by ID. If none is found, the collection is left
                        ' unchanged.
                        Dim LKTeachingContractViewModel As LKTeachingContractViewModel = LKTeachingContractViewModelCollection.VMLK.Where(
                                Function(x)
                                    Return x.ID = Me.TeachingContract
                                End Function).FirstOrDefault
                        If LKTeachingContractViewModel IsNot Nothing Then
                            LKTeachingContractViewModel.LKTeachingContractModel = NewLKTeachingContractModel
                        End If

                    End If
                End If
            End If
        Else
            ' For a deleted contract, the matching lookup entry is removed before the sync copy is
            ' deleted.
            If ItemModel.WasDeleted Then
                'Deleted
                Dim LKTeachingContractViewModel As LKTeachingContractViewModel = Nothing
                If LKTeachingContractViewModelCollection IsNot Nothing Then
                    LKTeachingContractViewModel = LKTeachingContractViewModelCollection.VMLK.Where(
                            Function(x)
                                Return x.ID = Me.TeachingContract
                            End Function).FirstOrDefault
                    If LKTeachingContractViewModel IsNot Nothing Then
                        Dim LKTeachingContractModel As LKTeachingContractModel = LKTeachingContractViewModel.LKTeachingContractModel
                        LKTeachingContractViewModelCollection.VMLK.Remove(LKTeachingContractViewModel)
                        ' If no filtered entries remain, the current lookup is cleared. Otherwise
                        ' the selection is reset with index -1.
                        If LKTeachingContractViewModelCollection.VMFilteredLK.Count = 0 Then
                            Await LKTeachingContractViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                        Else
                            Await LKTeachingContractViewModelCollection.SetSelectedAsync(-1)
                        End If
                    End If
                End If

                Await TeachingContractProxy.DeleteTeachingContractToSyncAsync(True, Me.TeachingContract)
            End If
        End If

    End Function

    ''' <summary>
    ''' This overload does only the sync-copy update or delete and leaves lookup collections
    ''' untouched.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(TeachingContractProxy As TeachingContractProxy) As Task
        'Check to see if the current model is being used as a LK and update if changes have been made
        If ItemModel.WasAddedOrModified() Then
            Dim LKTeachingContractModel As New TeachingContractModel With {
                .TeachingContract = Me.TeachingContract,
                .TeacherContractDsc = Me.TeacherContractDsc,
                .ContractBasis = Me.ContractBasis.Value,
                .ContractRequiresSigning = Me.ContractRequiresSigning,
                .ContractSigningFrequency = Me.ContractSigningFrequency,
                .ContractDocumentName = Me.ContractDocumentName,
                .ContractDocumentMediaType = Me.ContractDocumentMediaType,
                .ContractDocumentUploaded = Me.ContractDocumentUploaded,
                .Archive = Me.Archive
            }
            Await TeachingContractProxy.UpdateTeachingContractToSyncAsync(True, LKTeachingContractModel)

        Else
            If ItemModel.WasDeleted Then
                Await TeachingContractProxy.DeleteTeachingContractToSyncAsync(True, Me.TeachingContract)

            End If
        End If

    End Function
#End Region

#Region "Load Lookups "

    ''' <summary>
    ''' No lookups are fetched here. The academic-year lists are loaded by LoadListLookupsAsync in
    ''' InitialiseDataloadAsync.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        'Add any User code to be called on initialisation

        LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function

    Enum VMTeachingContractListLookupEnum
        AcademicYear
        AcademicYearTerm
    End Enum

    ''' <summary>
    ''' Each list loads once and only while it is Nothing, using an empty filter. On failure an
    ''' error is shown and the list stays Nothing, so a later call tries again.
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ListLookup As VMTeachingContractListLookupEnum) As Task

        Select Case ListLookup
            Case VMTeachingContractListLookupEnum.AcademicYear
                If AcademicYearLK Is Nothing Then
                    Dim DP As New AcademicYearProxy(UseMaster, False)
                    Dim MR As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await DP.AcademicYearLookupAsync("")
                    With MR
                        If Not .Success Then
                            DisplayErrorMessage("Error Loading AcademicYear Lookup", .ErrorContext.ToString, True)
                        Else
                            AcademicYearLK = New List(Of LKAcademicYearViewModel)
                            For Each LKM As LKAcademicYearModel In .ModelList
                                AcademicYearLK.Add(
                                        New LKAcademicYearViewModel With {
                                            .LKAcademicYearModel = LKM
                                        }
                                    )
                            Next
                            ' The notification is raised only after the list is fully built, so
                            ' bindings never see it half filled.
                            RaisePropertyChanged(NameOf(AcademicYearLK))
                        End If
                    End With
                End If
            Case VMTeachingContractListLookupEnum.AcademicYearTerm
                If AcademicYearTermLK Is Nothing Then
                    Dim DP As New AcademicYearTermProxy(UseMaster, False)
                    Dim MR As ServerLKModelListReplyContext(Of LKAcademicYearTermModel) = Await DP.AcademicYearTermLookupAsync("")
                    With MR
                        If Not .Success Then
                            DisplayErrorMessage("Error Loading AcademicYearTerm Lookup", .ErrorContext.ToString, True)
                        Else
                            AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
                            For Each LKM As LKAcademicYearTermModel In .ModelList
                                AcademicYearTermLK.Add(
                                        New LKAcademicYearTermViewModel With {
                                            .LKAcademicYearTermModel = LKM
                                        }
                                    )
                            Next
                            RaisePropertyChanged(NameOf(AcademicYearTermLK))
                        End If
                    End With
                End If
        End Select

    End Function

#End Region


    ''' <summary>
    ''' The order matters. LoadedYears and the lookups must exist before the year collections and
    ''' the current academic year are set up, and all of that comes before the base load.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Me.LoadedYears = New List(Of Guid)

        'Lookup Loads
        Await LoadListLookupsAsync(VMTeachingContractListLookupEnum.AcademicYear)
        Await LoadListLookupsAsync(VMTeachingContractListLookupEnum.AcademicYearTerm)

        RaisePropertyChanged("AvailableAcademicYearLK")

        ' Both collections are created before the base load, so later calls to
        ' CreateTeachingContractYear and GetTeachingContractYear find them.
        Me.TeachingContractYearViewModelCollection = New TeachingContractYearViewModelCollection(Me, Me, True)
        Me.TeachingContractYearAllowanceViewModelCollection = New TeachingContractYearAllowanceViewModelCollection(Me, Me, True)

        ' Sorting by AcademicYearNo makes Last pick the highest-numbered year that has already
        ' started. Without the AcademicYear lookup it stays Nothing, and Last throws if no
        ' year started before now.
        Me.m_AcademicYear_AcademicYearLK = AvailableAcademicYearLK?.OrderBy(Function(x) x.AcademicYearNo).Last(Function(x) x.YearStart < Date.Now)

        ' The base initialisation runs last, and its reply is returned unchanged.
        Dim SR As ServerReplyContext = Await MyBase.InitialiseDataloadAsync()

        Return SR

    End Function

    ''' <summary>
    ''' If a local file was chosen, its bytes are read and stored under the customer's container, in
    ''' the TeachingContracts folder, with the contract Guid as the blob name, overwriting any
    ''' earlier copy. With no file, a new reply is returned and nothing is uploaded.
    ''' </summary>
    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Dim BeforeUserCodeContext As ServerReplyContext = New ServerReplyContext

        Using DP As New AzureBlobManagerProxy
            If LocalFileName <> "" Then
                MediaData = IO.File.ReadAllBytes(LocalFileName)
                BeforeUserCodeContext =
                             Await DP.SaveByteArrayAsync(DataEnums.AzureStoreAccountEnum.Media,
                                                       XperiosViewModel.CurrentCustomerModel.CustomerNo,
                                                       "TeachingContracts",
                                                       Me.TeachingContract.ToString,
                                                       Me.MediaData, Me.ContractDocumentMediaType, DataEnums.BlobCreateOptionEnum.CreateOverwriteAlways)
                With BeforeUserCodeContext
                    If Not .Success Then
                        ' The failed reply is returned to SaveDataAsync, which then stops before
                        ' writing the contract.
                        DisplayErrorMessage("Save Contract Document", .ErrorContext, True, Nothing)
                    Else
                        ' The full current time is stamped, unlike the date-only value from the
                        ' checkbox. This runs before the contract write in SaveDataAsync, so the
                        ' timestamp is saved with the record.
                        Me.ContractDocumentUploaded = Date.Now
                    End If
                End With

            End If

        End Using


        Return BeforeUserCodeContext

    End Function


    ''' <summary>
    ''' Runs after the contract update and saves the year rows with the Synchronised action. Its
    ''' reply becomes SaveDataAsync's final result.
    ''' </summary>
    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
        'Add any User code after the default record update code

        Dim AfterUserCodeContext As ServerReplyContext = Await TeachingContractYearViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.Synchronised)
        Return AfterUserCodeContext

    End Function


    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        'Return default reply if command not handled by user code
        Select Case CStr(Param)
            ' The file dialog is limited to PDFs, and the first selected path is taken. Media type
            ' and name are set at once, but the upload waits for the next save. A cancelled dialog
            ' leaves the fields as they were.
            Case "Upload"
                'Call your User logic to Process the Command
                Dim LocalFileDialog As Dictionary(Of String, String) = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetFilesDialog("pdf (*.pdf)|*.pdf", "")
                If LocalFileDialog.Count > 0 Then
                    LocalFileName = LocalFileDialog.Keys(0)
                    ContractDocumentMediaType = "application/pdf"
                    ContractDocumentName = IO.Path.GetFileNameWithoutExtension(LocalFileName)

                End If

                ' The toolbar is refreshed whether or not a file was picked, so ViewDocument can
                ' appear as soon as a name exists.
                ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "ViewDocument"
                ' A chosen local file is opened in place through the shell. Only when there is
                ' none are the stored bytes used, downloaded first if they are not cached.
                If LocalFileName IsNot Nothing Then
                    Process.Start(New ProcessStartInfo(LocalFileName) With {.UseShellExecute = True})
                Else
                    If MediaData Is Nothing Then
                        Using DP As New AzureBlobManagerProxy
                            Dim MR As ServerObjectReplyContext(Of Byte()) =
                                 Await DP.ReadByteArrayAsync(DataEnums.AzureStoreAccountEnum.Media,
                                                           XperiosViewModel.CurrentCustomerModel.CustomerNo,
                                                           "TeachingContracts",
                                                           Me.TeachingContract.ToString)

                            With MR
                                If .Success Then
                                    Me.MediaData = .ReplyObject
                                Else
                                    DisplayErrorMessage("View Contract Document", .ErrorContext, True, Nothing)
                                End If

                            End With

                        End Using

                    End If

                    ' A failed download leaves MediaData as Nothing. The command then ends,
                    ' reporting success, without opening anything.
                    If MediaData Is Nothing Then Return New CommandReplyContext(True)

                    ' GetFileName strips any directory part from the stored name before .pdf is
                    ' added. The temporary file is overwritten on each view.
                    Dim FilePath As String = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetFileName(Me.ContractDocumentName) & ".pdf")
                    IO.File.WriteAllBytes(FilePath, MediaData)

                    Process.Start(New ProcessStartInfo(FilePath) With {.UseShellExecute = True})

                End If


                Return New CommandReplyContext(True)
            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select

    End Function

    ''' <summary>
    ''' Adds a new year row for this contract in the academic year shown, attached to the year
    ''' collection and made its current record.
    ''' </summary>
    Private Sub CreateTeachingContractYear()
        ' Without the year collection there is nothing to add to, so no row is created.
        If TeachingContractYearViewModelCollection Is Nothing Then Return
        Dim NewModel As New TeachingContractYearModel With {.TeachingContract = Me.TeachingContract,
                                                            .AcademicYear = If(AcademicYear_AcademicYearLK Is Nothing, Guid.Empty, AcademicYear_AcademicYearLK.ID)}
        ' Marking the model as added makes the year-row save insert it rather than update it.
        NewModel.MarkAsAdded()
        Dim NewYear As New TeachingContractYearViewModel(TeachingContractYearViewModelCollection, True, NewModel)
        ' This is only reached when the year list was empty. The new row is therefore both the
        ' last row made current here and the first row that FilteredTeachingContractYearViewModel
        ' returns.
        TeachingContractYearViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
    End Sub

    ''' <summary>
    ''' Each academic year's rows are fetched once. The year is recorded before the fetch, so a
    ''' failed load is not retried. Afterwards the matching row becomes current, or none if no row
    ''' matches.
    ''' </summary>
    Public Async Function GetTeachingContractYear(AcademicYear As Guid) As Task

        If Not LoadedYears.Contains(AcademicYear) Then
            LoadedYears.Add(AcademicYear)

            Dim MR As ServerModelListReplyContext(Of TeachingContractYearModel)
            MR = Await TeachingContractYearViewModelCollection.GetItemsByTeachingContractAcademicYearAsync(TeachingContract, AcademicYear, False)
            With MR
                If Not .Success Then
                    DisplayErrorMessage("Load Teaching Contract Year", .ErrorContext, True, Nothing)
                End If
            End With
        End If

        ' The selection is updated even when the year was already loaded. The first row matching
        ' both this contract and the year is chosen, and Nothing clears the selection.
        Await TeachingContractYearViewModelCollection.SetCurrentListItemAsync(TeachingContractYearViewModelCollection.VmList.Where(Function(x) x.TeachingContract = Me.TeachingContract AndAlso x.AcademicYear = AcademicYear).FirstOrDefault)

    End Function


End Class
