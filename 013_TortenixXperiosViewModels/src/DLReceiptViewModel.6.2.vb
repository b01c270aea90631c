Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class DLReceiptViewModel
    Inherits ContactLedgerViewModel
#Region "Properties"
#Region "Collections"
#End Region

#Region "Relationship Objects"
#End Region

#Region "Lookup Objects"
#End Region

#Region "Lookup Properties"
#End Region

#Region "Extended Property Flags"
#End Region

#Region "Linked Fields"

#Region "Debtor_AddressLine1"
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            ' Visibility is resolved in two tiers. A Hidden or Visible answer from
            ' UserCodeCheckVisibility always wins. Automatic falls back to the view mode. Any
            ' other value matches no Case, so the getter returns False. Every _Visible property
            ' below uses this same shape.
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Only ModelView hides empty values. Every other view mode always shows the
                    ' field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ModelView Then
                        ' With the VB string = operator, Nothing compares equal to "". So when no
                        ' debtor lookup is loaded, the line is hidden in ModelView just as an
                        ' empty value would be. In other view modes it stays shown so it can be
                        ' seen even while empty.
                        If Debtor_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_AddressLine2"

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            ' In design mode no debtor is loaded, so a fixed placeholder is returned to give the
            ' designer something to show. At run time this branch never applies.
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            ' Debtor_DebtorLK?. gives Nothing when no debtor lookup is present, so callers must
            ' allow for a Nothing address line. All the other read-only contact fields below read
            ' through the same lookup in the same way.
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property

    ''' <summary>
    ''' The label is recomputed on each read, so a change in language or user label applies the next
    ''' time it is read.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim ReturnResult As String = ""
            ' UserGetLabelDsc gets the first chance to supply the label text through ReturnResult.
            ' The language lookup runs only when it returns False. Its first argument is the
            ' language key, and the second is the text for the field. The key omits the "Debtor_"
            ' prefix, so it matches the plain column name.
            If Not UserGetLabelDsc("Debtor_AddressLine2", ReturnResult) Then
                ReturnResult = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return ReturnResult
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ModelView Then
                        If Debtor_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_Town"

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            ' Like the other address fields, the town is read-only here. It is always taken from
            ' the debtor lookup and never stored on the receipt.
            Return Debtor_DebtorLK?.Town
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim ReturnResult As String = ""
            If Not UserGetLabelDsc("Debtor_Town", ReturnResult) Then
                ReturnResult = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return ReturnResult
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ModelView Then
                        If Debtor_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_County"

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return Debtor_DebtorLK?.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim ReturnResult As String = ""
            If Not UserGetLabelDsc("Debtor_County", ReturnResult) Then
                ReturnResult = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return ReturnResult
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ModelView Then
                        If Debtor_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_PostCode"

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim ReturnResult As String = ""
            If Not UserGetLabelDsc("Debtor_PostCode", ReturnResult) Then
                ReturnResult = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return ReturnResult
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ModelView Then
                        If Debtor_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_Email"

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Debtor_DebtorLK?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim ReturnResult As String = ""
            If Not UserGetLabelDsc("Debtor_Email", ReturnResult) Then
                ReturnResult = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return ReturnResult
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ModelView Then
                        If Debtor_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_FinanceEmail"

    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim ReturnResult As String = ""
            If Not UserGetLabelDsc("Debtor_FinanceEmail", ReturnResult) Then
                ReturnResult = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return ReturnResult
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ModelView Then
                        If Debtor_FinanceEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_Mobile1"

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim ReturnResult As String = ""
            If Not UserGetLabelDsc("Debtor_Mobile1", ReturnResult) Then
                ReturnResult = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return ReturnResult
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ModelView Then
                        If Debtor_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_LandLine1"

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim ReturnResult As String = ""
            If Not UserGetLabelDsc("Debtor_LandLine1", ReturnResult) Then
                ReturnResult = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return ReturnResult
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ModelView Then
                        If Debtor_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_ZendevioContactID"

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim ReturnResult As String = ""
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", ReturnResult) Then
                ReturnResult = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return ReturnResult
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ModelView Then
                        ' Debtor_ZendevioContactID is a Guid?, so emptiness is tested with Is
                        ' Nothing rather than against "". Any Guid that has a value, whatever it
                        ' is, counts as present.
                        If Debtor_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_BlockAllCommunication"

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Debtor_DebtorLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim ReturnResult As String = ""
            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", ReturnResult) Then
                ReturnResult = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return ReturnResult
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Both branches return True. A Boolean field has no empty state, so Automatic
                    ' always shows it in every view mode. Only a Hidden answer from user code
                    ' removes it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ModelView Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

#Region "Debtor_Archive"

    ''' <summary>
    ''' Unlike the contact fields above it, which point at tblContact, this one points at tblDebtor.
    ''' It still reads from the same Debtor_DebtorLK lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Debtor_DebtorLK?.Archive
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim ReturnResult As String = ""
            If Not UserGetLabelDsc("Debtor_Archive", ReturnResult) Then
                ReturnResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ReturnResult
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Debtor_Archive follows the Boolean rule above: under Automatic it is visible
                    ' in every view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ModelView Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' New receipts start with Status "A". The assignment runs before MyBase.SetDefaults, so if the
    ''' base sets a status of its own, that value is the one kept.
    ''' </summary>
    Public Overrides Function SetDefaults() As Boolean
        Status = "A" 'Force posted status to Active
        Return MyBase.SetDefaults()
    End Function


    'Overrides this to remove the column info, as lines won't show this info
    Public Overrides ReadOnly Property TransNoLineNo As String
        Get
            ' TransNo is returned on its own for receipts.
            Return TransNo
        End Get
    End Property

    Public ReadOnly Property CardTransactionViewModel As CardTransactionViewModel
        Get
            ' Nothing is returned when the receipt has no card transaction or no linked invoice.
            ' Both checks must pass before the invoice's collection is touched.
            If CardTransaction Is Nothing OrElse LinkedDLInvoiceViewModel Is Nothing Then
                Return Nothing
            Else
                ' The match is on the card transaction value against the linked invoice's
                ' collection. With no match the result is Nothing, and with duplicates the first
                ' is taken. Nothing is cached, so each read searches VmList again and reflects its
                ' current contents.
                Return LinkedDLInvoiceViewModel.CardTransactionViewModelCollection.VmList.Where(Function(x) x.CardTransaction = CardTransaction.Value).FirstOrDefault
            End If
        End Get
    End Property

    ''' <summary>
    ''' The item is fetched only when ItemModel is Nothing. A record that is already loaded is never
    ''' fetched again.
    ''' </summary>
    Public Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            ' On success, or on any reply type other than UnSuccessful, the fetched reply is
            ' discarded. A new ServerReplyContext is returned in its place, the same value as when
            ' the item was already loaded. Callers therefore cannot tell a fresh load from an
            ' existing one.
            Dim ReplyContext As ServerReplyContext = Await Me.GetItemAsync()
            'Get Item failed, Return Context.
            If ReplyContext.ReplyType = ServerReplyContext.ServerReplyTypeEnum.UnSuccessful Then
                ' Only an UnSuccessful reply is passed back unchanged, so the caller sees the
                ' server's own failure context.
                Return ReplyContext 'Failed to get item, return original call
            End If
        End If
        Return New ServerReplyContext
    End Function

#End Region

End Class
