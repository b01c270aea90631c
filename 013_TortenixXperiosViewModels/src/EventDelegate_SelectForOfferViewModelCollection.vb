' Holds the offer rows for one event delegate, each wrapped in an
' EventDelegate_SelectForOfferViewModel, and supplies their column headers. GetItemsAsync fetches
' the rows through EventDelegateProxy. LoadListAsync then replaces VmList with new row view
' models, runs each row's data load in turn, raises one change notice and moves the current record
' to the first row. Every column header follows one pattern: a user-defined label wins, and
' otherwise a language string with an English default is used. Both constructors call
' InitialiseViewModel last.
Option Explicit On
Option Infer Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' VmList, the label helpers and RefreshCollectionList are not declared here, so they come from
''' ListBaseViewModelCollection, whose type argument fixes the row type.
''' </summary>
Public Class EventDelegate_SelectForOfferViewModelCollection
    Inherits ListBaseViewModelCollection(Of EventDelegate_SelectForOfferViewModel)

#Region "Constructors/Destruction"

    ''' <summary>
    ''' Standalone form: no root or parent is linked, and the collection is marked as not a
    ''' dependency view model.
    ''' </summary>
    Public Sub New()
        Me.IsDependancyViewModel = False
        'Call the initialisation code and event creation
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Nested form: the root and parent are linked, and the collection is flagged flat through
    ''' ComplexViewModel False, before InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)

        Me.SetRootViewModel(RootViewModel)

        ' Set the parent of the control
        Me.ParentViewModel = ParentViewModel

        ' Initialise as a flat viewmodel
        MyBase.ComplexViewModel = False

        'Call the initialisation code and event creation
        Me.InitialiseViewModel()
    End Sub

#End Region

    ''' <summary>
    ''' Wraps a model the caller already holds. The row is built with this collection as parent and
    ''' attach True, the same arguments LoadListAsync uses, but this method does not call
    ''' InitialiseDataloadAsync or raise a VmList change notice.
    ''' </summary>
    Public Function Add(ByVal EventDelegate_SelectForOfferModel As EventDelegate_SelectForOfferModel) As EventDelegate_SelectForOfferViewModel

        Dim vm As New EventDelegate_SelectForOfferViewModel(Me, True)
        vm.ItemModel = EventDelegate_SelectForOfferModel
        Return vm
    End Function

#Region "Collection Column Headers"

    ''' <summary>
    ''' When UserGetLabelDsc returns False, the header comes from the language string for the same
    ''' key, and the second argument is the default text. When it returns True, sLabel is returned
    ''' as that call left it. Every _ColLabel property below repeats this with its own field key.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ActivityDsc", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ApplicantsRequireApproval", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ApplicationRef", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Bursary1Dsc_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Bursary1Dsc", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Bursary1Dsc", "Bursary 1")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Bursary2Dsc_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Bursary2Dsc", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Bursary2Dsc", "Bursary 2")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Capacity_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Capacity", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Cost_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Cost", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Debtor_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Debtor", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Deposit_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Deposit", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Deposit", "Deposit")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCode_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("DiscountCode", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' DiscountCodeDsc defaults to the same "Discount Code" text as DiscountCode, so the two
    ''' headers read alike unless a user or language label sets them apart.
    ''' </summary>
    Public ReadOnly Property DiscountCodeDsc_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("DiscountCodeDsc", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("DiscountCodeID", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeType_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("DiscountCodeType", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("DiscountCodeValue", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Identifier fields such as EntityID and ParentID get headers through the same lookup as
    ''' descriptive fields.
    ''' </summary>
    Public ReadOnly Property EntityID_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("EntityID", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("EntityID", "Entity ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property OfferDiscounts_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OfferDiscounts", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("OfferDiscounts", "Offer Discounts")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property OfferInstallments_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("OfferInstallments", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ParentID_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("ParentID", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ParentID", "Parent ID")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("PaymentDueBy", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property PupilName_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("PupilName", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("PupilName", "Pupil Name")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Status_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("Status", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The VATCode and VATRate defaults repeat the key text with no space, unlike the other
    ''' defaults.
    ''' </summary>
    Public ReadOnly Property VATCode_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("VATCode", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property VATRate_ColLabel() As String
        Get
            Dim sLabel As String = ""
            If UserGetLabelDsc("VATRate", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return sLabel
        End Get
    End Property

#End Region

#Region "Collection Implementation"

    ''' <summary>
    ''' The proxy is built with UseMaster and False. The reply for EventDelegateID is loaded into
    ''' VmList and then returned, so the caller can check Success or read ModelList itself.
    ''' </summary>
    Public Async Function GetItemsAsync(EventDelegateID As System.Guid) As Task(Of ServerModelListReplyContext(Of EventDelegate_SelectForOfferModel))

        Dim Proxy As New Xperios.DataProxy.EventDelegateProxy(UseMaster, False)
        Dim ServerReply As ServerModelListReplyContext(Of EventDelegate_SelectForOfferModel) = Await Proxy.SelectForOfferAsync(EventDelegateID)
        Await LoadListAsync(ServerReply)
        Return ServerReply

    End Function

    ''' <summary>
    ''' Runs after every fetch. On success it replaces the whole list, and in every case it then
    ''' calls RefreshCollectionList with First, so even a failed fetch resets the current record to
    ''' the first of the rows already held.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of EventDelegate_SelectForOfferModel)) As Task
        ' On a failed reply the current rows are kept, not cleared.
        If ServerReply.Success Then
            'First ensure that all items in the collection have been cleared
            Me.VmList.Clear()

            'Add the vM's in the collection
            For Each m As EventDelegate_SelectForOfferModel In ServerReply.ModelList
                ' Rows are created attached to this collection and set up one at a time, each
                ' InitialiseDataloadAsync awaited before the next row is built. An exception from
                ' one row ends the loop, so later models get no rows and the change notice and
                ' refresh are skipped.
                Dim vM As New EventDelegate_SelectForOfferViewModel(Me, True)
                ' The model is assigned before the data load so that InitialiseDataloadAsync runs
                ' against this row's model.
                vM.ItemModel = m
                Await vM.InitialiseDataloadAsync()
            Next

            'Tell the database manager that we have updated the Viewmodelcollection
            Me.RaisePropertyChanged("VmList")

        End If
        'Default Current Record To the First record in the collection
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function
#End Region

End Class
