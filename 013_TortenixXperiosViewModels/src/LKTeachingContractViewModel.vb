' Wraps a teaching-contract model for data binding: each data property reads from the model held
' in the base class's LKBaseModel slot and returns a fixed placeholder in design mode or when no
' model is set. Each field also has companion _Label, _Visible and sometimes _Formatted
' properties. These first ask the base-class hooks UserGetLabelDsc, UserCodeCheckVisibility or
' UserGetFormattedValue, and fall back to XperiosLanguage strings or the built-in code tables
' below only when the hook supplies nothing. The model arrives either by assigning
' LKTeachingContractModel or through EnsureItemLoadedAsync, which fetches it from the teaching
' contract proxy when none is held yet.
Imports Tortenix.Xperios.Core

Public Class LKTeachingContractViewModel : Inherits LKBaseViewModel
Implements ILKTeachingContractViewModel

''' <summary>
''' The constructor sets no model, so every data property returns its placeholder until
''' LKTeachingContractModel is assigned or EnsureItemLoadedAsync succeeds.
''' </summary>
Public Sub New()

End Sub

''' <summary>
''' Storage is shared with the base class's LKBaseModel, so this property and the base always see
''' the same object. The setter itself raises a change notification only under this property's name,
''' not under the names of the derived fields.
''' </summary>
Public Property LKTeachingContractModel As Models.LKTeachingContractModel Implements ILKTeachingContractViewModel.LKTeachingContractModel
Get
    Return LKBaseModel
End Get
Set(value As Models.LKTeachingContractModel)
    LKBaseModel = value
    RaisePropertyChanged("LKTeachingContractModel")
End Set
End Property

Public Overrides ReadOnly Property ID As Guid
Get
    ' The same guard appears in every data property: in design mode, or with no model, a fixed
    ' value is returned instead of dereferencing a null model.
    If (Bootstrapper.IsDesignMode OrElse LKTeachingContractModel Is Nothing) Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
    End If
    Return LKTeachingContractModel.ID
End Get
End Property

Public ReadOnly Property TeachingContract_Label As String
Get
    Dim strLabelDsc As String = ""
    ' UserGetLabelDsc fills strLabelDsc and reports True when it supplies a label. Otherwise
    ' XperiosLanguage is looked up with the field name as key and the English text as default.
    ' Every _Label property follows this pattern.
    If (Not UserGetLabelDsc("TeachingContract", strLabelDsc)) Then strLabelDsc = XperiosLanguage.GetLanguageString("TeachingContract", "Teaching Contract")
    Return strLabelDsc
End Get
End Property
Public ReadOnly Property TeachingContract_Visible As Boolean
Get
    ' Visibility mapping used throughout: Hide gives False, Show gives True, Notspecified gives
    ' True here, and any other enum value gives False.
    Select Case (UserCodeCheckVisibility("TeachingContract"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
    End Select
End Get
End Property

''' <summary>
''' In design mode this placeholder text is non-empty, so TeacherContractDsc_Visible shows the field
''' and DisplayName can fall back to it.
''' </summary>
Public ReadOnly Property TeacherContractDsc As String Implements ILKTeachingContractViewModel.TeacherContractDsc
Get
    If (Bootstrapper.IsDesignMode OrElse LKTeachingContractModel Is Nothing) Then
        Return "(TeacherContractDsc Value)"
    End If
    Return LKTeachingContractModel.TeacherContractDsc
End Get
End Property
Public ReadOnly Property TeacherContractDsc_Label As String
Get
    Dim strLabelDsc As String = ""
    If (Not UserGetLabelDsc("TeacherContractDsc", strLabelDsc)) Then strLabelDsc = XperiosLanguage.GetLanguageString("TeacherContractDsc", "Teacher Contract")
    Return strLabelDsc
End Get
End Property
Public ReadOnly Property TeacherContractDsc_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("TeacherContractDsc"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        ' With no explicit setting, the field is hidden when the description is empty. Because VB
        ' string equality treats Nothing as equal to "", a missing description also hides it.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If (Me.TeacherContractDsc = "") Then Return False Else Return True
        Case Else : Return False
    End Select
End Get
End Property

''' <summary>
''' The design-time and no-model value 0 maps to "Claims" in ContractBasis_Formatted.
''' </summary>
Public ReadOnly Property ContractBasis As Byte Implements ILKTeachingContractViewModel.ContractBasis
Get
    If (Bootstrapper.IsDesignMode OrElse LKTeachingContractModel Is Nothing) Then
        Return 0
    End If
    Return LKTeachingContractModel.ContractBasis
End Get
End Property

Public ReadOnly Property ContractBasis_Formatted As String
Get
    Dim strFormatted As String = ""
    If (Not UserGetFormattedValue("ContractBasis", strFormatted)) Then
        ' Built-in code table used only when the formatting hook supplies nothing. For example, 1
        ' gives "Salaried", 2 gives "Sub Contract", and 3 or more gives an empty string. These
        ' texts are not passed through XperiosLanguage, unlike the labels.
        Select Case (ContractBasis)
            Case 0 : strFormatted ="Claims"
            Case 1 : strFormatted ="Salaried"
            Case 2 : strFormatted ="Sub Contract"
            Case Else : strFormatted =""
        End Select
    End If
    Return strFormatted
End Get
End Property
Public ReadOnly Property ContractBasis_Label As String
Get
    Dim strLabelDsc As String = ""
    If (Not UserGetLabelDsc("ContractBasis", strLabelDsc)) Then strLabelDsc = XperiosLanguage.GetLanguageString("ContractBasis", "Contract Basis")
    Return strLabelDsc
End Get
End Property
Public ReadOnly Property ContractBasis_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("ContractBasis"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
    End Select
End Get
End Property

''' <summary>
''' Each option of the code table has its own visibility key, such as ContractBasis_Claims. These
''' keys are checked independently of ContractBasis_Visible and default to shown.
''' </summary>
Public ReadOnly Property ContractBasis_Claims_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("ContractBasis_Claims"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
    End Select
End Get
End Property
Public ReadOnly Property ContractBasis_Salaried_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("ContractBasis_Salaried"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
    End Select
End Get
End Property
Public ReadOnly Property ContractBasis_SubContract_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("ContractBasis_SubContract"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
    End Select
End Get
End Property

''' <summary>
''' Returns False rather than raising an error when no model is loaded, so bindings read an unsigned
''' state.
''' </summary>
Public ReadOnly Property ContractRequiresSigning As Boolean Implements ILKTeachingContractViewModel.ContractRequiresSigning
Get
    If (Bootstrapper.IsDesignMode OrElse LKTeachingContractModel Is Nothing) Then
        Return False
    End If
    Return LKTeachingContractModel.ContractRequiresSigning
End Get
End Property
Public ReadOnly Property ContractRequiresSigning_Label As String
Get
    Dim strLabelDsc As String = ""
    If (Not UserGetLabelDsc("ContractRequiresSigning", strLabelDsc)) Then strLabelDsc = XperiosLanguage.GetLanguageString("ContractRequiresSigning", "Contract Requires Signing")
    Return strLabelDsc
End Get
End Property
Public ReadOnly Property ContractRequiresSigning_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("ContractRequiresSigning"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
    End Select
End Get
End Property

Public ReadOnly Property ContractSigningFrequency As String Implements ILKTeachingContractViewModel.ContractSigningFrequency
Get
    If (Bootstrapper.IsDesignMode OrElse LKTeachingContractModel Is Nothing) Then
        ' The placeholder "F" makes the formatted value read "FTEChange" in design mode.
        Return "F"
    End If
    Return LKTeachingContractModel.ContractSigningFrequency
End Get
End Property

Public ReadOnly Property ContractSigningFrequency_Formatted As String
Get
    Dim strFormatted As String = ""
    If (Not UserGetFormattedValue("ContractSigningFrequency", strFormatted)) Then
        ' A null code is handled before the Select Case and yields an empty string.
        If (ContractSigningFrequency Is Nothing) Then
            strFormatted =""
        Else
            ' For example, "T" gives "Termly", while any code outside F, T and Y, including an
            ' empty string, gives an empty string.
            Select Case (ContractSigningFrequency)
                Case "F" : strFormatted ="FTEChange"
                Case "T" : strFormatted ="Termly"
                Case "Y" : strFormatted ="Yearly"
                Case Else : strFormatted =""
            End Select
        End If
    End If
    Return strFormatted
End Get
End Property
Public ReadOnly Property ContractSigningFrequency_Label As String
Get
    Dim strLabelDsc As String = ""
    If (Not UserGetLabelDsc("ContractSigningFrequency", strLabelDsc)) Then strLabelDsc = XperiosLanguage.GetLanguageString("ContractSigningFrequency", "Contract Signing Frequency")
    Return strLabelDsc
End Get
End Property
Public ReadOnly Property ContractSigningFrequency_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("ContractSigningFrequency"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        ' With no explicit setting, an empty or null frequency hides the field, even though the
        ' formatted table has no entry for it either.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If (Me.ContractSigningFrequency = "") Then Return False Else Return True
        Case Else : Return False
    End Select
End Get
End Property

''' <summary>
''' Per-option visibility for the frequency codes F, T and Y, each under its own key and shown by
''' default.
''' </summary>
Public ReadOnly Property ContractSigningFrequency_FTEChange_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("ContractSigningFrequency_FTEChange"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
    End Select
End Get
End Property
Public ReadOnly Property ContractSigningFrequency_Termly_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("ContractSigningFrequency_Termly"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
    End Select
End Get
End Property
Public ReadOnly Property ContractSigningFrequency_Yearly_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("ContractSigningFrequency_Yearly"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
    End Select
End Get
End Property

''' <summary>
''' Non-empty placeholder, so in design mode the Notspecified rule in ContractDocumentName_Visible
''' shows the field.
''' </summary>
Public ReadOnly Property ContractDocumentName As String Implements ILKTeachingContractViewModel.ContractDocumentName
Get
    If (Bootstrapper.IsDesignMode OrElse LKTeachingContractModel Is Nothing) Then
        Return "(ContractDocumentName Value)"
    End If
    Return LKTeachingContractModel.ContractDocumentName
End Get
End Property
Public ReadOnly Property ContractDocumentName_Label As String
Get
    Dim strLabelDsc As String = ""
    If (Not UserGetLabelDsc("ContractDocumentName", strLabelDsc)) Then strLabelDsc = XperiosLanguage.GetLanguageString("ContractDocumentName", "Contract Document Name")
    Return strLabelDsc
End Get
End Property
Public ReadOnly Property ContractDocumentName_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("ContractDocumentName"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If (Me.ContractDocumentName = "") Then Return False Else Return True
        Case Else : Return False
    End Select
End Get
End Property

''' <summary>
''' Same placeholder pattern as the document name, so the media type is also visible in design mode.
''' </summary>
Public ReadOnly Property ContractDocumentMediaType As String Implements ILKTeachingContractViewModel.ContractDocumentMediaType
Get
    If (Bootstrapper.IsDesignMode OrElse LKTeachingContractModel Is Nothing) Then
        Return "(ContractDocumentMediaType Value)"
    End If
    Return LKTeachingContractModel.ContractDocumentMediaType
End Get
End Property
Public ReadOnly Property ContractDocumentMediaType_Label As String
Get
    Dim strLabelDsc As String = ""
    If (Not UserGetLabelDsc("ContractDocumentMediaType", strLabelDsc)) Then strLabelDsc = XperiosLanguage.GetLanguageString("ContractDocumentMediaType", "Contract Document Media Type")
    Return strLabelDsc
End Get
End Property
Public ReadOnly Property ContractDocumentMediaType_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("ContractDocumentMediaType"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If (Me.ContractDocumentMediaType = "") Then Return False Else Return True
        Case Else : Return False
    End Select
End Get
End Property

Public ReadOnly Property ContractDocumentUploaded As Date? Implements ILKTeachingContractViewModel.ContractDocumentUploaded
Get
    If (Bootstrapper.IsDesignMode OrElse LKTeachingContractModel Is Nothing) Then
        ' A fixed sample date gives design-time bindings a value to render.
        Return CDate("01-Jan-2000")
    End If
    ' Passes the model's date through only when it has a value; otherwise the result is Nothing,
    ' which the formatter and visibility rule both treat as absent.
    If ((LKTeachingContractModel IsNot Nothing) AndAlso (LKTeachingContractModel.ContractDocumentUploaded.HasValue)) Then
        Return LKTeachingContractModel.ContractDocumentUploaded
    End If
    Return Nothing
End Get
End Property

Public ReadOnly Property ContractDocumentUploaded_Formatted As String
Get
    Dim strFormatted As String = ""
    If (Not UserGetFormattedValue("ContractDocumentUploaded", strFormatted)) Then
        ' Without a date the formatted text stays empty. With one, it is formatted under the
        ' current UI culture, so the abbreviated month name follows the UI language.
        If (ContractDocumentUploaded.HasValue) Then
            strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContractDocumentUploaded)
        End If
    End If
    Return strFormatted
End Get
End Property
Public ReadOnly Property ContractDocumentUploaded_Label As String
Get
    Dim strLabelDsc As String = ""
    If (Not UserGetLabelDsc("ContractDocumentUploaded", strLabelDsc)) Then strLabelDsc = XperiosLanguage.GetLanguageString("ContractDocumentUploaded", "Contract Document Uploaded")
    Return strLabelDsc
End Get
End Property
Public ReadOnly Property ContractDocumentUploaded_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("ContractDocumentUploaded"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        ' With no explicit setting, the field is hidden when no upload date is recorded.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If (Me.ContractDocumentUploaded Is Nothing) Then Return False Else Return True
        Case Else : Return False
    End Select
End Get
End Property

''' <summary>
''' Overrides the base Archive flag so base-class logic reads this model's value, or False when no
''' model is loaded.
''' </summary>
Public Overrides ReadOnly Property Archive As Boolean
Get
    If (Bootstrapper.IsDesignMode OrElse LKTeachingContractModel Is Nothing) Then
        Return False
    End If
    Return LKTeachingContractModel.Archive
End Get
End Property
Public ReadOnly Property Archive_Label As String
Get
    Dim strLabelDsc As String = ""
    If (Not UserGetLabelDsc("Archive", strLabelDsc)) Then strLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
    Return strLabelDsc
End Get
End Property
Public ReadOnly Property Archive_Visible As Boolean
Get
    Select Case (UserCodeCheckVisibility("Archive"))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
        Case Else : Return False
    End Select
End Get
End Property

Public Overrides ReadOnly Property DisplayName As String
Get
    ' The base-class display name takes precedence. When it is empty, the teacher contract
    ' description is used, which in design mode is the placeholder text.
    Dim strDisplayName = GetDisplayName()
    If (strDisplayName = "") Then strDisplayName = Me.TeacherContractDsc
    Return strDisplayName
End Get
End Property

''' <summary>
''' Fetches the model only when none is held. If a model is already present, the ID argument is
''' ignored and no request is made, even when the ID differs from the current model's.
''' </summary>
Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
    If (Me.LKTeachingContractModel Is Nothing) Then
        Dim opReply = Await (New DataProxy.TeachingContractProxy).TeachingContractLookupItemAsync(ID)
        ' On failure the proxy's reply is converted and returned, and the model stays unset, so
        ' data properties keep returning their placeholders.
        If (Not opReply.Success) Then Return opReply.ToServerReplyContext
        ' Assigning through the property, rather than LKBaseModel directly, raises the change
        ' notification for bound views.
        Me.LKTeachingContractModel = opReply.Model
    End If
    ' The same fresh reply context is returned whether the model was already held or has just been
    ' loaded, so callers cannot tell the two paths apart from the result.
    Return New ServerReplyContext
End Function

End Class
