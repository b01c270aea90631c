' Exposes the deposit's debtor contact details as read-only, bindable fields, each with a display
' label and a visibility flag, and loads the deposit record itself. Field values are read through
' the Debtor_DebtorLK lookup object and are replaced by fixed placeholders when
' Bootstrapper.IsDesignMode is set. Labels prefer a user-defined description and fall back to a
' language string. Visibility honours a user-code override first, and only without one does it
' look at ViewMode and whether the value is empty. GetItemAsync drives the load: it checks whether
' an update is needed, loads lookups for standalone instances, fetches the model through
' DepositProxy, loads linked tables and clears Modified, while EnsureItemLoadedAsync calls it only
' when no model is present yet.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class DepositViewModel

#Region "Class: Customizable Variables 5a"


#End Region

#Region "Class: Customizable Functions 3a"



#End Region

#Region "Class: Properties 0a"


    ''' <summary>
    ''' The County Label
    ''' </summary>        
    Public ReadOnly Property Debtor_County_Label As String
        Get
            ' Starts empty so that whatever UserGetLabelDsc leaves in it is returned when that
            ' call reports success; the same label pattern repeats for every field below.
            Dim myLabel As String = ""

            ' A True result means a user-defined description exists for the key "Debtor_County";
            ' only on False is the language string for "County" used, with "County" as its default
            ' text.
            If Not UserGetLabelDsc("Debtor_County", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return myLabel
        End Get
    End Property
    ''' <summary>
    ''' The County Visibility
    ''' </summary>
    Public ReadOnly Property Debtor_County_Visible As Boolean

        Get
            ' The user-code override is checked before anything else. If it returns a value that
            ' none of the Case branches match, the getter ends without a Return and the property
            ' yields False, the Boolean default.
            Select Case UserCodeCheckVisibility("Debtor_County")

                ' Hide and Show return at once, without looking at ViewMode or at the field's
                ' value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                ' With no override, visibility depends on ViewMode: in read-only mode an empty
                ' field is hidden, and in any other mode the field is shown even when it is empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' In Visual Basic, comparing with = against "" is also True for
                            ' Nothing, so a county that is Nothing, for example when
                            ' Debtor_DebtorLK is not loaded, hides the field just as an empty
                            ' string does.
                            If Me.Debtor_County = "" Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute names table tblContact, column PostCode and a MaxLength of 10 for
    ''' this property.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode() As String
        Get
            ' In design mode a fixed placeholder text is returned, so no debtor data is read.
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                ' The null-conditional ?. returns Nothing instead of throwing when the lookup is
                ' not loaded; the visibility getter treats that Nothing as empty.
                Return Me.Debtor_DebtorLK?.PostCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' The PostCode Label
    ''' </summary>        
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim myLabel As String = ""

            If Not UserGetLabelDsc("Debtor_PostCode", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return myLabel
        End Get
    End Property
    ''' <summary>
    ''' The PostCode Visibility
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Same rule as the county: in read-only mode a post code that is "" or
                            ' Nothing hides the field.
                            If Me.Debtor_PostCode = "" Then
                                Return False
                            End If
                    End Select
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                ' Returns Nothing when Debtor_DebtorLK is Nothing, like the other contact fields.
                Return Me.Debtor_DebtorLK?.Email
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Email Label
    ''' </summary>        
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim myLabel As String = ""

            If Not UserGetLabelDsc("Debtor_Email", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return myLabel
        End Get
    End Property
    ''' <summary>
    ''' The Email Visibility
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' In read-only mode, an email that is "" or Nothing returns False
                            ' here; in new or edit mode the field stays visible.
                            If Me.Debtor_Email = "" Then
                                Return False
                            End If
                    End Select
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FinanceEmail Value)"
            Else
                Return Me.Debtor_DebtorLK?.FinanceEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' The FinanceEmail Label
    ''' </summary>        
    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim myLabel As String = ""

            If Not UserGetLabelDsc("Debtor_FinanceEmail", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return myLabel
        End Get
    End Property
    ''' <summary>
    ''' The FinanceEmail Visibility
    ''' </summary>
    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' FinanceEmail is checked independently of Email, so in read-only mode
                            ' one can be shown while the other is hidden.
                            If Me.Debtor_FinanceEmail = "" Then
                                Return False
                            End If
                    End Select
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return Me.Debtor_DebtorLK?.Mobile1
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Mobile1 Label
    ''' </summary>        
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim myLabel As String = ""

            If Not UserGetLabelDsc("Debtor_Mobile1", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return myLabel
        End Get
    End Property
    ''' <summary>
    ''' The Mobile1 Visibility
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Mobile1 here and LandLine1 below use the same read-only empty check,
                            ' so each hides on its own.
                            If Me.Debtor_Mobile1 = "" Then
                                Return False
                            End If
                    End Select
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return Me.Debtor_DebtorLK?.LandLine1
            End If
        End Get
    End Property
    ''' <summary>
    ''' The LandLine1 Label
    ''' </summary>        
    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim myLabel As String = ""

            If Not UserGetLabelDsc("Debtor_LandLine1", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return myLabel
        End Get
    End Property
    ''' <summary>
    ''' The LandLine1 Visibility
    ''' </summary>
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            If Me.Debtor_LandLine1 = "" Then
                                Return False
                            End If
                    End Select
                    Return True

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the string fields, this value is a nullable Guid, so its visibility getter tests
    ''' emptiness with Is Nothing rather than comparing with "".
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' A constant Guid is parsed on every read as the design-mode placeholder.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The ?. yields Nothing both when the lookup is missing and when the stored ID is
                ' Nothing; the visibility getter cannot tell these two cases apart.
                Return Me.Debtor_DebtorLK?.ZendevioContactID
            End If
        End Get
    End Property
    ''' <summary>
    ''' The ZendevioContactID Label
    ''' </summary>        
    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim myLabel As String = ""

            If Not UserGetLabelDsc("Debtor_ZendevioContactID", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return myLabel
        End Get
    End Property
    ''' <summary>
    ''' The ZendevioContactID Visibility
    ''' </summary>
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' In read-only mode a missing contact ID hides the field, while any ID
                            ' that is set is shown, whatever its value.
                            If Me.Debtor_ZendevioContactID Is Nothing Then
                                Return False
                            End If
                    End Select
                    Return True

            End Select
        End Get
    End Property


    ''' <summary>
    ''' This field is a plain Boolean, so it has no empty state and its visibility getter never
    ''' looks at the value.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The ?. turns the member access into a nullable Boolean, and GetValueOrDefault
                ' maps Nothing to False, so a debtor whose lookup is not loaded reads as not
                ' blocked.
                Return (Me.Debtor_DebtorLK?.BlockAllCommunication).GetValueOrDefault()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The BlockAllCommunication Label
    ''' </summary>        
    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim myLabel As String = ""

            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return myLabel
        End Get
    End Property
    ''' <summary>
    ''' The BlockAllCommunication Visibility
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Each of the three listed modes returns True, and any other mode reaches the
                    ' Return True after the inner Select, so without an override this field is
                    ' shown in every mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                    End Select
                    Return True

            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Archive Label
    ''' </summary>        
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim myLabel As String = ""

            If Not UserGetLabelDsc("Debtor_Archive", myLabel) Then
                myLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return myLabel
        End Get
    End Property

    ''' <summary>
    ''' The Archive Visibility
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Visible As Boolean

        Get
            ' Same rule as BlockAllCommunication: only a Hide override hides it, Notspecified
            ' shows it in every ViewMode, and an override value that no Case matches yields False.
            Select Case UserCodeCheckVisibility("Debtor_Archive")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.NewMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.EditMode
                            Return True
                    End Select
                    Return True

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Holds a CardTransactionViewModel exposed for binding; its setter raises a change
    ''' notification only when ChangePropertyValue reports a change.
    ''' </summary>
    Property DepositCardTransactionViewModel() As Tortenix.Xperios.ViewModels.CardTransactionViewModel
        Get
            Return m_DepositCardTransactionViewModel
        End Get
        Set(ByVal value As Tortenix.Xperios.ViewModels.CardTransactionViewModel)
            ' ChangePropertyValue is given the backing field and the new value and returns True
            ' when it reports a change; only then is PropertyChanged raised, so a False result
            ' sends no notification.
            If Me.ChangePropertyValue(Me.m_DepositCardTransactionViewModel, value, "") Then
                RaisePropertyChanged("DepositCardTransactionViewModel")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backing field; it is Nothing until assigned, so bindings and callers must allow for a
    ''' missing child view model.
    ''' </summary>
    Private m_DepositCardTransactionViewModel As Tortenix.Xperios.ViewModels.CardTransactionViewModel

    Property RefundCardTransactionViewModel() As Tortenix.Xperios.ViewModels.CardTransactionViewModel
        Get
            Return m_RefundCardTransactionViewModel
        End Get
        Set(ByVal value As Tortenix.Xperios.ViewModels.CardTransactionViewModel)
            ' Uses the same change-then-notify rule as DepositCardTransactionViewModel, with its
            ' own backing field and property name.
            If Me.ChangePropertyValue(Me.m_RefundCardTransactionViewModel, value, "") Then
                RaisePropertyChanged("RefundCardTransactionViewModel")
            End If
        End Set
    End Property
    Private m_RefundCardTransactionViewModel As Tortenix.Xperios.ViewModels.CardTransactionViewModel

#End Region

#Region "Class: SearchModel Events 1a"


#End Region

#Region "Class: SearchViewModel Events 2b"


#End Region

#Region "Class: ItemModel Template 3a"


#End Region

#Region "Class: Item Changed Functions 4a"

#End Region

#Region "Class: Form Validation 6a"

#End Region

#Region "Class: ItemModel Events 7b"

    ''' <summary>
    ''' Parameterless overload: loads the record identified by the current TransID, so TransID must
    ''' be set before this is called.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.TransID, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the instance before any early return, so it persists even when no
        ' fetch happens.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, a new default ServerReplyContext is returned and ItemModel,
        ' lookups and Modified are left as they were.
        If Await Me.UpdateRequiredAsync = False Then Return New ServerReplyContext
        ' Lookups are loaded only for a standalone view model; an instance with a ParentCollection
        ' skips this and leaves LookupsLoaded unchanged.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        ' BeforeGetItem runs after the lookups are loaded and before the proxy call.
        Me.BeforeGetItem()
        ' A new DepositProxy is created on each call with the instance's UseMaster setting and
        ' False; the typed reply carries Success, the Model and the error details.
        Dim ReplyContext As ServerModelReplyContext(Of Models.DepositModel) = Await New DepositProxy(Me.UseMaster, False).GetDepositModelAsync(ID)
        ' If the proxy reports failure, nothing is assigned and its reply, error included, is
        ' passed through unchanged.
        If ReplyContext.Success Then
            ' A successful call that finds no deposit is turned into a failure here: Success
            ' becomes False, ResultInformation is cleared and the ErrorContext message is built by
            ' String.Format with the requested ID.
            If ReplyContext.Model Is Nothing Then
                ReplyContext.ResultInformation = ""
                ReplyContext.Success = False
                ReplyContext.ErrorContext = New Core.ErrorContext(String.Format("Deposit with ID {0} not found", ID), "", "")
            Else

                ' The model is assigned first, so the linked-table load and AfterGetItemAsync,
                ' which run after it, see the new record.
                Me.ItemModel = ReplyContext.Model
                Await Me.LoadLinkedTablesAsync
                Await Me.AfterGetItemAsync
                ' Modified is cleared last, so property changes made while loading linked tables
                ' or in AfterGetItemAsync do not leave the freshly loaded item marked as modified.
                Me.Modified = False
            End If
        End If
        ' The typed reply is converted to the untyped ServerReplyContext that the override
        ' returns, whether the load succeeded or failed.
        Return ReplyContext.ToServerReplyContext
    End Function

#End Region

#Region "Class: Load Items Functions 8b"

    ''' <summary>
    ''' Lazy loader: fetches the item only when no ItemModel is present, so repeated calls do not
    ''' reach the server again.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            ' Calls the parameterless overload, so the record comes from TransID and
            ' IncludeDependantsMask on the instance is reset to 0.
            Return Await Me.GetItemAsync()
        End If
        ' When a model is already loaded, nothing is fetched, even if TransID has changed since,
        ' and a new default ServerReplyContext is returned.
        Return New ServerReplyContext
    End Function

#End Region

End Class
