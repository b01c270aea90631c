' A list view model for choosing individual invoices to raise: it asks the debtor data proxy for
' the candidate invoices of an academic year and term, wraps each returned model in an item view
' model, and supplies translatable column headings for the list. GetItemsAsync is the entry point.
' It fetches the server reply and hands it to LoadListAsync, which rebuilds VmList only when the
' reply succeeded, waits for each item's data load in turn, and then moves the current record to
' the first row. Each heading property asks UserGetLabelDsc first and uses a language string with
' an English default when that lookup returns False.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' The base class is typed on the item view model, so VmList, RefreshCollectionList and the other
''' shared members all work with Debtor_SelectIndividualInvoicesToRaiseViewModel instances.
''' </summary>
Public Class Debtor_SelectIndividualInvoicesToRaiseViewModelCollection
    Inherits ListBaseViewModelCollection(Of Debtor_SelectIndividualInvoicesToRaiseViewModel)

    ''' <summary>
    ''' Stand-alone constructor. No root or parent view model is set here, unlike the two-argument
    ''' overload.
    ''' </summary>
    Sub New()
        MyBase.New()

        ' Set before InitialiseViewModel runs, so the initialisation already sees this flag rather
        ' than the base default.
        Me.IsDependancyViewModel = False

        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Constructor for a collection that sits under other view models. The root and parent are
    ''' wired in before initialisation, so InitialiseViewModel can reach them.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        MyBase.New()

        ' The root comes from a setter method while the parent is a plain property assignment.
        ' Both are done before InitialiseViewModel at the end of the constructor.
        Me.SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel

        ' This overload sets ComplexViewModel, not IsDependancyViewModel. Each constructor
        ' therefore leaves the other flag at whatever the base class gives it.
        Me.ComplexViewModel = False

        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Builds one item view model that attaches itself to this collection through its constructor.
    ''' The object initializer assigns ItemModel only after that constructor has finished, so the
    ''' item is already attached when the model arrives. Unlike LoadListAsync, this method does not
    ''' await InitialiseDataloadAsync, raise a VmList change notice, or refresh the current record.
    ''' It returns the new item to the caller.
    ''' </summary>
    Public Overloads Function Add(ByVal Debtor_SelectIndividualInvoicesToRaiseModel As Debtor_SelectIndividualInvoicesToRaiseModel) As Debtor_SelectIndividualInvoicesToRaiseViewModel
        Return New Debtor_SelectIndividualInvoicesToRaiseViewModel(ParentCollection:=Me, Attach:=True) With {
            .ItemModel = Debtor_SelectIndividualInvoicesToRaiseModel
        }
    End Function




            ''' <summary>
            ''' Each _ColLabel property passes the same key to both lookups, and that key matches
            ''' its own name prefix. For example, if UserGetLabelDsc("ActivityID", _Label) returns
            ''' False, the heading becomes the language string for "ActivityID", which defaults to
            ''' "Activity ID". If the lookup returns True, whatever it left in _Label is returned
            ''' unchanged.
            ''' </summary>
            Public ReadOnly Property ActivityID_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            ' Only a False result triggers the language lookup. A True result
                            ' skips it, so a label found by UserGetLabelDsc always takes
                            ' precedence over the language text.
                            If (UserGetLabelDsc("ActivityID", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property ActivityPlan_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("ActivityPlan", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property ActivityRate_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("ActivityRate", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
                            End If
                            Return _Label
                        End Get
            End Property
            ''' <summary>
            ''' The two bursary headings use separate keys ("Bursary1Amt" and "Bursary2Amt"), so
            ''' each column can be relabelled on its own.
            ''' </summary>
            Public ReadOnly Property Bursary1Amt_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("Bursary1Amt", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property Bursary2Amt_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("Bursary2Amt", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property Debtor_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("Debtor", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property DeliveryRequired_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("DeliveryRequired", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
                            End If
                            Return _Label
                        End Get
            End Property
            ''' <summary>
            ''' Same two-step lookup as the other headings. Changing the key string here also
            ''' changes which entry both lookups read.
            ''' </summary>
            Public ReadOnly Property DepositRequired_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("DepositRequired", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("DepositRequired", "Deposit Required")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property Discount_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("Discount", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("Discount", "Discount")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property DiscountCodeID_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("DiscountCodeID", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
                            End If
                            Return _Label
                        End Get
            End Property
            ''' <summary>
            ''' This property and Discount_ColLabel fall back to the same default text, "Discount".
            ''' Their keys differ, so a custom label can still tell the two columns apart.
            ''' </summary>
            Public ReadOnly Property DiscountDsc_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("DiscountDsc", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property Email_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("Email", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("Email", "Email")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property FinanceEmail_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("FinanceEmail", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property FinishDate_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("FinishDate", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property FirstName_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("FirstName", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property GroupID_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("GroupID", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property Individual_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("Individual", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("Individual", "Individual")
                            End If
                            Return _Label
                        End Get
            End Property
            ''' <summary>
            ''' Follows the shared pattern. The fallback text is used only when UserGetLabelDsc
            ''' reports no label for "InstallmentOption".
            ''' </summary>
            Public ReadOnly Property InstallmentOption_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("InstallmentOption", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property InvoiceFrequency_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("InvoiceFrequency", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property LastName_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("LastName", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property LedgerCode_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("LedgerCode", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property OfferInstallments_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("OfferInstallments", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
                            End If
                            Return _Label
                        End Get
            End Property
            ''' <summary>
            ''' Follows the shared pattern with the key "PupilID" and the default "Pupil ID".
            ''' </summary>
            Public ReadOnly Property PupilID_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("PupilID", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property Quantity_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("Quantity", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property Remission_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("Remission", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("Remission", "Remission")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property ResourceGroup_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("ResourceGroup", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property ZendevioContactID_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("ZendevioContactID", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property ServiceType_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("ServiceType", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
                            End If
                            Return _Label
                        End Get
            End Property
            ''' <summary>
            ''' Follows the shared pattern. The key "ServiceTypeCategory" is distinct from the
            ''' "ServiceType" key used by the property above.
            ''' </summary>
            Public ReadOnly Property ServiceTypeCategory_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("ServiceTypeCategory", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property SourceType_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("SourceType", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property StartDate_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("StartDate", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
                            End If
                            Return _Label
                        End Get
            End Property
            Public ReadOnly Property Subsidy_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("Subsidy", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
                            End If
                            Return _Label
                        End Get
            End Property
            ''' <summary>
            ''' The default text here is "VATCode" with no space, unlike the spaced defaults used
            ''' elsewhere. That is what appears when neither lookup supplies a label.
            ''' </summary>
            Public ReadOnly Property VATCode_ColLabel() As String
                        Get
                            Dim _Label As String = ""
                            If (UserGetLabelDsc("VATCode", _Label) = False) Then
                                _Label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
                            End If
                            Return _Label
                        End Get
            End Property

    ''' <summary>
    ''' The three arguments go unchanged to the proxy. The reply is returned whether or not it
    ''' succeeded, so the caller can check Success and the list state together. VmList has already
    ''' been updated (or left alone on failure) by the time this method returns.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal AcademicYear As Guid, AcademicYearTerm As Guid, CalculateOnly As Boolean) As Task(Of ServerModelListReplyContext(Of Debtor_SelectIndividualInvoicesToRaiseModel))

        ' A new proxy is created on every call. Me.UseMaster is passed through so the fetch
        ' follows this view model's own setting for that flag.
        Dim _DebtorProxy As New DebtorProxy(Me.UseMaster, False)

        ' When CalculateOnly is passed in, the server call decides what that means. This class
        ' does nothing different with the resulting list.
        Dim _ServerReply As ServerModelListReplyContext(Of Debtor_SelectIndividualInvoicesToRaiseModel) =
                Await _DebtorProxy.SelectIndividualInvoicesToRaiseAsync(AcademicYear, AcademicYearTerm, CalculateOnly)

        ' The load is awaited before the reply is returned. Because of this, a caller that awaits
        ' GetItemsAsync sees every item already built and its data load finished.
        Await Me.LoadListAsync(_ServerReply)

        Return _ServerReply

    End Function


    ''' <summary>
    ''' Rebuilds the item view models from a server reply. It is reached only through GetItemsAsync
    ''' in this class.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Debtor_SelectIndividualInvoicesToRaiseModel)) As Task

        ' If the reply failed, VmList keeps its previous items, because the clear and the rebuild
        ' both sit inside this branch. The record refresh at the end still runs in either case.
        If (ServerReply.Success) Then
            ' Clearing must happen first. Each new item adds itself to VmList in its constructor,
            ' so skipping this step would stack a second load's items on top of the first.
            Me.VmList.Clear()

            ' If ModelList is empty, the loop does nothing and VmList stays empty after the clear.
            ' In that case the refresh below has no first record to select.
            For Each _Item As Debtor_SelectIndividualInvoicesToRaiseModel In ServerReply.ModelList

                ' The new view model is given this collection as its parent and joins VmList
                ' through its constructor (Attach). Its data load is awaited before the loop moves on.
                Await New Debtor_SelectIndividualInvoicesToRaiseViewModel(ParentCollection:=Me, Attach:=True) With {
                    .ItemModel = _Item
                }.InitialiseDataloadAsync()

            Next

            ' The change notice is raised once, after every item is attached and loaded, rather
            ' than once per item.
            RaisePropertyChanged("VmList")
        End If


        ' Runs after both successful and failed replies. The current record is moved to the first
        ' entry of whatever VmList now holds.
        Me.RefreshCollectionList(SetCurrentRecordEnum.SetToFirst)
    End Function

End Class
