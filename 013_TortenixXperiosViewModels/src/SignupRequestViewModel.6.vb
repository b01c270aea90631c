' Adds read-only properties to the signup request view model that expose fields of the linked
' customer, interest source and signup option records, plus the routines that load the item and
' its lookups. Each field gets a value, a label and a visibility flag. Values are read through the
' lookup view models with null propagation, labels come from a user override or the language
' table, and visibility lets user code decide before a default rule applies. GetItemAsync fetches
' the model, loads linked tables and then clears Modified, which the lookup loaders check before
' they fetch anything.
Option Explicit On
Option Strict Off


Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Imports Tortenix.Xperios.Models

Partial Public Class SignupRequestViewModel


#Region "Explicit Property for CustomerID - PaymentProviderAPIPassword"

    <VSEditor("tblCustomer", "PaymentProviderAPIPassword", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentProviderAPIPassword As String
        Get
            ' In design mode a fixed placeholder is returned so a designer shows text without a
            ' loaded customer lookup. At run time a missing CustomerID_CustomerLK yields Nothing
            ' rather than an exception.
            If Bootstrapper.IsDesignMode Then Return "(PaymentProviderAPIPassword Value)"
            Return CustomerID_CustomerLK?.PaymentProviderAPIPassword
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentProviderAPIPassword_Label As String
        Get
            Dim ReturnValue As String = ""
            ' When UserGetLabelDsc reports True, the text it placed in ReturnValue is kept.
            ' Otherwise the language table is asked for the key, with the English text as the
            ' fallback.
            If Not UserGetLabelDsc("CustomerID_PaymentProviderAPIPassword", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("PaymentProviderAPIPassword", "Payment Provider APIPassword")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property CustomerID_PaymentProviderAPIPassword_Visible As Boolean
        Get
            ' User code can force the field hidden or shown. Only Notspecified falls through to
            ' the default rule below, and any other enum value ends at the final Return False.
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderAPIPassword")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        ' In VB a Nothing string compares equal to "", so a missing lookup hides
                        ' the field in Display mode just as an empty password does.
                        If CustomerID_PaymentProviderAPIPassword = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In edit and other non-display modes the field is always shown, even when
                        ' empty, so it can still be seen.
                        Return True
                    End If
            End Select
            Return False
        End Get

    End Property
    Public ReadOnly Property CustomerID_Archive_Label As String
        Get
            Dim ReturnValue As String = ""
            ' Archive uses the shared "Archive" language key, so every Archive label in this class
            ' reads the same unless user code overrides it per field.
            If Not UserGetLabelDsc("CustomerID_Archive", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property CustomerID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This If block is empty, so for Archive the Notspecified case shows the field
                    ' in every view mode without looking at a value.
                    If ViewMode = ViewModes.Display Then
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Explicit Property for InterestSource - InterestSourceDsc"

    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public ReadOnly Property InterestSource_InterestSourceDsc As String
        Get
            ' The design-mode placeholder keeps the designer populated. At run time the value is
            ' Nothing until InterestSource_InterestSourceLK has been set.
            If Bootstrapper.IsDesignMode Then Return "(InterestSourceDsc Value)"
            Return InterestSource_InterestSourceLK?.InterestSourceDsc
        End Get
    End Property
    Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("InterestSource_InterestSourceDsc", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        ' For example, a Nothing description from a missing lookup equals "" here,
                        ' so in Display mode the field returns False and is hidden.
                        If InterestSource_InterestSourceDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get

    End Property
    Public ReadOnly Property InterestSource_Archive_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("InterestSource_Archive", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property InterestSource_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the customer Archive field, the empty block means Notspecified
                    ' always leads to True.
                    If ViewMode = ViewModes.Display Then
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Explicit Property for SignupOption - SignupDsc"

    <VSEditor("tblSignupOption", "SignupDsc", MaxLength:=128)>
    Public ReadOnly Property SignupOption_SignupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SignupDsc Value)"
            ' Reads the short description from the signup option lookup. The VSEditor attribute
            ' records a 128-character limit for it.
            Return SignupOption_SignupOptionLK?.SignupDsc
        End Get
    End Property
    Public ReadOnly Property SignupOption_SignupDsc_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("SignupOption_SignupDsc", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("SignupDsc", "Signup")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property SignupOption_SignupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignupOption_SignupDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        ' A signup option with no short description is hidden in Display mode, and
                        ' shown in every other mode.
                        If SignupOption_SignupDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get

    End Property

#End Region

#Region "Explicit Property for SignupOption - SignupFullDsc"

    <VSEditor("tblSignupOption", "SignupFullDsc", MaxLength:=4000)>
    Public ReadOnly Property SignupOption_SignupFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SignupFullDsc Value)"
            ' The full description has a 4000-character editor limit, but it is read through the
            ' same lookup as SignupDsc, so both are Nothing when that lookup is not set.
            Return SignupOption_SignupOptionLK?.SignupFullDsc
        End Get
    End Property
    Public ReadOnly Property SignupOption_SignupFullDsc_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("SignupOption_SignupFullDsc", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("SignupFullDsc", "Signup Full")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property SignupOption_SignupFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignupOption_SignupFullDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        ' Display mode hides this field when the full description is empty or the
                        ' lookup is missing, using the same rule as SignupDsc.
                        If SignupOption_SignupFullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get

    End Property

#End Region

#Region "Explicit Property for SignupOption - TemplateNo"

    <VSEditor("tblSignupOption", "TemplateNo")>
    Public ReadOnly Property SignupOption_TemplateNo As Integer?
        Get
            ' Design mode returns 1, a non-zero value, so the designer treats the template number
            ' as present.
            If Bootstrapper.IsDesignMode Then Return 1
            Return SignupOption_SignupOptionLK?.TemplateNo
        End Get
    End Property
    Public ReadOnly Property SignupOption_TemplateNo_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("SignupOption_TemplateNo", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("TemplateNo", "Template No")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property SignupOption_TemplateNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignupOption_TemplateNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Display Then
                        ' Comparing Integer? with 0 gives Nothing when TemplateNo is Nothing, and
                        ' If treats that as False. So a missing template number goes to the Else
                        ' branch and is shown, while a stored 0 is hidden in Display mode.
                        If SignupOption_TemplateNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get

    End Property

#End Region

#Region "Explicit Property for SignupOption - Archive"
    Public ReadOnly Property SignupOption_Archive_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("SignupOption_Archive", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property SignupOption_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignupOption_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the other Archive fields, this empty block means the Notspecified
                    ' case always returns True.
                    If ViewMode = ViewModes.Display Then
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Explicit Property Load Functions"

    Public Async Function EnsureContactID_ContactLKLoadedAsync() As Task
        ' The load is skipped while the item has unsaved edits or no model is loaded. GetItemAsync
        ' clears Modified after loading, so the call works once an item has been fetched.
        If Modified OrElse ItemModel Is Nothing Then Exit Function
        Dim Response = Await (New ContactProxy(UseMaster)).ContactLookupItemAsync(ContactID)
        ' On failure the existing ContactID_ContactLK is left unchanged. On success it is replaced
        ' by a new lookup view model wrapping the returned model.
        If Response.Success Then ContactID_ContactLK = New LKContactViewModel With {.LKContactModel = Response.Model}
    End Function

    Public Async Function EnsureCustomerID_CustomerLKLoadedAsync() As Task
        ' CustomerID is nullable here, so the call also stops when it has no value. This is what
        ' makes the .Value read on the next line safe.
        If Modified OrElse ItemModel Is Nothing OrElse CustomerID Is Nothing Then Exit Function
        Dim Response = Await (New CustomerProxy(UseMaster)).CustomerLookupItemAsync(CustomerID.Value)
        If Response.Success Then CustomerID_CustomerLK = New LKCustomerViewModel With {.LKCustomerModel = Response.Model}
    End Function

#End Region


#Region "Overrides"
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' The literal 0 binds to the Integer overload, so this loads by the SignupRequest ID with
        ' no dependants. When a model is already present, an empty reply is returned instead.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Delegates to the ID overload, using this view model's SignupRequest as the key.
        Return Await GetItemAsync(SignupRequest, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the instance before anything else runs, so the later steps of this
        ' call can read the requested dependants.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports no update is needed, an empty reply is returned and the
        ' current model is kept untouched.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        ' Lookups load only for a standalone item. An item inside a ParentCollection skips this
        ' step, and LookupsLoaded keeps its previous value.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()
        BeforeGetItem()
        Dim ReadMR As ServerModelReplyContext(Of SignupRequestModel) = Await (New SignupRequestProxy(UseMaster, False)).GetSignupRequestModelAsync(ID)
        With ReadMR
            If .Success Then
                ' A successful call with no model is turned into a failure carrying a not-found
                ' error. This keeps callers from treating a missing record as loaded.
                If ReadMR.Model Is Nothing Then
                    .ResultInformation = ""
                    .Success = False
                    .ErrorContext = New ErrorContext($"SignupRequest with ID {ID} not found", "", "")
                    Return .ToServerReplyContext
                End If
                ' ItemModel is set before linked tables and AfterGetItemAsync run, so both work
                ' against the newly read model.
                ItemModel = ReadMR.Model
                Dim LinkedTableRC As ServerReplyContext = Await LoadLinkedTablesAsync()
                Dim SRC As ServerReplyContext = Await AfterGetItemAsync()
                ' Clearing Modified last discards any change flags raised while linked tables
                ' loaded. It also lets the Ensure…LoadedAsync functions fetch their lookups
                ' afterwards.
                Modified = False
            End If
            ' A failed proxy call skips the whole block and returns the proxy's own reply, leaving
            ' ItemModel as it was.
            Return .ToServerReplyContext
        End With
    End Function
#End Region


End Class
