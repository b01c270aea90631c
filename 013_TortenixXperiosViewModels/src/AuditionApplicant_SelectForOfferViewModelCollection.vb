' Holds the rows shown when selecting audition applicants for an offer, and supplies the grid's
' column headings. GetItemsAsync fetches rows for one applicant Guid through
' AuditionApplicantProxy.SelectForOfferAsync, then passes the reply to LoadListAsync.
' LoadListAsync rebuilds VmList from the reply's models and initialises each row view model in
' turn. Add builds a single row view model the same way from a model supplied by the caller. Each
' _ColLabel property prefers a user label and falls back to a language string with an English
' default.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' List view model whose items are AuditionApplicant_SelectForOfferViewModel rows, each wrapping
''' one AuditionApplicant_SelectForOfferModel.
''' </summary>
Public Class AuditionApplicant_SelectForOfferViewModelCollection

    Inherits ListBaseViewModelCollection(Of AuditionApplicant_SelectForOfferViewModel)


    ''' <summary>
    ''' Standalone form: no root or parent view model is set, and the collection is marked as not
    ''' being a dependency view model.
    ''' </summary>
    Public Sub New()

        Me.IsDependancyViewModel = False
        ' Called last so the flag above is already set when initialisation runs.
        Me.InitialiseViewModel()

    End Sub
    ''' <summary>
    ''' Nested form: the root and parent are stored before InitialiseViewModel runs, so
    ''' initialisation can see them.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
        Me.SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel

        ' Set on the base class before initialisation, in the same order as the
        ' IsDependancyViewModel flag in the other constructor.
        MyBase.ComplexViewModel = False

        Me.InitialiseViewModel()

    End Sub
    ''' <summary>
    ''' Builds a row the same way LoadListAsync does, passing this collection and True to the
    ''' constructor and then assigning ItemModel. Unlike LoadListAsync, it does not call
    ''' InitialiseDataloadAsync, raise a VmList change or refresh the list, so a caller that needs
    ''' those must do them.
    ''' </summary>
    Public Function Add([AuditionApplicant_SelectForOfferModel] As AuditionApplicant_SelectForOfferModel) As AuditionApplicant_SelectForOfferViewModel

        Return New AuditionApplicant_SelectForOfferViewModel(Me, True) With {.ItemModel = [AuditionApplicant_SelectForOfferModel]}

    End Function
#Region "Column Label Functionality"

    ''' <summary>
    ''' Every _ColLabel property follows one pattern and recomputes on each read, with nothing
    ''' cached. For example, if UserGetLabelDsc returns False for "ActivityDsc", the label comes
    ''' from the language string keyed "ActivityDsc", with "Activity" as the default text.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_ColLabel As String
        Get
            Dim innerColLabel As String
            ' Starts from an empty string so the variable has a defined value before it is passed
            ' to the lookup.
            innerColLabel = ""
            If Not UserGetLabelDsc("ActivityDsc", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("ApplicantsRequireApproval", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("ApplicationRef", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property Bursary1Dsc_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("Bursary1Dsc", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("Bursary1Dsc", "Bursary 1")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property Bursary2Dsc_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("Bursary2Dsc", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("Bursary2Dsc", "Bursary 2")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property Capacity_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("Capacity", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("Capacity", "Capacity")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property Cost_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("Cost", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("Debtor", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property Deposit_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("Deposit", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("Deposit", "Deposit")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCode_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("DiscountCode", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeDsc_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            ' Same default text as DiscountCode_ColLabel, so the two columns only show different
            ' headings when a user label or a language entry sets them apart.
            If Not UserGetLabelDsc("DiscountCodeDsc", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("DiscountCodeID", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("DiscountCodeType", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("DiscountCodeValue", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property EntityID_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("EntityID", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("EntityID", "Entity ID")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property OfferDiscounts_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("OfferDiscounts", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("OfferDiscounts", "Offer Discounts")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property OfferInstallments_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("OfferInstallments", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property ParentID_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("ParentID", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("ParentID", "Parent ID")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("PaymentDueBy", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property PupilName_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("PupilName", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("PupilName", "Pupil Name")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property Status_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("Status", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("Status", "Status")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property VATCode_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            ' The default heading has no space, unlike most other defaults here. VATRate_ColLabel
            ' below is the same.
            If Not UserGetLabelDsc("VATCode", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")

            Return innerColLabel
        End Get
    End Property

    Public ReadOnly Property VATRate_ColLabel As String
        Get
            Dim innerColLabel As String
            innerColLabel = ""
            If Not UserGetLabelDsc("VATRate", innerColLabel) Then innerColLabel = XperiosLanguage.GetLanguageString("VATRate", "VATRate")

            Return innerColLabel
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Returns the server reply even when it failed, so the caller can check Success and any
    ''' details in it. When the reply succeeded, VmList already holds the new rows by the time the
    ''' task completes.
    ''' </summary>
    Public Async Function GetItemsAsync(AuditionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of AuditionApplicant_SelectForOfferModel))
        Dim serverReply As ServerModelListReplyContext(Of AuditionApplicant_SelectForOfferModel)

        'fetch list 
        Dim proxy As New AuditionApplicantProxy(Me.UseMaster, False)

        ' The Guid identifies the audition applicant whose offer rows are requested. The proxy is
        ' built with this collection's UseMaster setting.
        serverReply = Await proxy.SelectForOfferAsync([AuditionApplicant])

        ' Awaited so the list is fully rebuilt before the reply is handed back.
        Await Me.LoadListAsync(serverReply)

        Return serverReply

    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of AuditionApplicant_SelectForOfferModel)) As Task
        ' On a failed reply, the existing rows are left in place rather than cleared.
        If ServerReply.Success Then
            ' Cleared before rebuilding, so a reload replaces the rows instead of appending to
            ' them.
            Me.VmList.Clear()

            For Each model In ServerReply.ModelList

                ' Built with the same constructor arguments as Add. Each view model gets this
                ' collection and its own model from the reply.
                Dim vm As New AuditionApplicant_SelectForOfferViewModel(Me, True) With {.ItemModel = model}

                ' Awaited one row at a time, so rows initialise in the order of ModelList and the
                ' loop ends only after the last one finishes.
                Await vm.InitialiseDataloadAsync

            Next

            ' Raised once after the whole loop rather than per row, so bindings refresh a single
            ' time.
            Me.RaisePropertyChanged("VmList")
        End If

        ' Runs for both successful and failed replies, moving the current record to the first
        ' active row of whatever VmList now holds.
        Me.RefreshCollectionList(SetCurrentRecordEnum.ToFirstActiveRecord)

    End Function

End Class
