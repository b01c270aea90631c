' Adds to SLAViewModel the flags that show the tuition, hire and purchase sections, the view-model
' hooks for lookups, visibility, change tracking and display text, printing through the web
' portal, and loading of the record from the server. Loading runs EnsureItemLoadedAsync, then
' GetItemAsync(), then GetItemAsync(ID). That last step checks UpdateRequiredAsync, loads lookups
' when the item has no parent collection, calls BeforeGetItem and fetches through SLAProxy. On
' success it sets ItemModel, runs the linked-table and after-get steps, and clears Modified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Diagnostics
Imports Tortenix.Xperios.DataProxy

Partial Public Class SLAViewModel

    ReadOnly Property ShowSLATuition As Boolean

        Get
            ' AndAlso short-circuits, so a missing collection yields False instead of throwing;
            ' the section shows only when the filtered list holds at least one item, and the hire
            ' and purchase flags below follow the same rule.
            Return Debtor_SelectSLATuitionViewModelCollection IsNot Nothing AndAlso Debtor_SelectSLATuitionViewModelCollection.VmFilteredList.Any()
        End Get

    End Property

    ReadOnly Property ShowSLAHire As Boolean

        Get
            Return Debtor_SelectSLAHireViewModelCollection IsNot Nothing AndAlso Debtor_SelectSLAHireViewModelCollection.VmFilteredList.Any()
        End Get

    End Property

    ReadOnly Property ShowSLAPurchase As Boolean
        Get
            Return Debtor_SelectSLAPurchaseViewModelCollection IsNot Nothing AndAlso Debtor_SelectSLAPurchaseViewModelCollection.VmFilteredList.Any()
        End Get
    End Property

    ReadOnly Property ContactName As String

        Get

            ' Falls back to an empty string when no LKSLAViewModel is attached.
            Return If(LKSLAViewModel IsNot Nothing, LKSLAViewModel.ContactName, "")
        End Get

    End Property

    Property SchoolViewModel As SchoolViewModel

        Get
            Return m_SchoolViewModel
        End Get

        Set(Value As SchoolViewModel)

            ' The change notice is raised only when ChangePropertyValue returns True, so assigning
            ' the same value again raises nothing.
            If ChangePropertyValue(m_SchoolViewModel, Value) Then
                RaisePropertyChanged(NameOf(SchoolViewModel))
            End If

        End Set

    End Property

    Protected Overrides Sub LookupPopulated(LookupName As String)

        Select Case LookupName

            Case "ServiceType"
                ' Once the ServiceType lookup is filled, bindings are told to re-read
                ' ServiceType_Visible; the base handler still runs for every lookup name.
                RaisePropertyChanged("ServiceType_Visible")
        End Select


        MyBase.LookupPopulated(LookupName)

    End Sub

    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum

        Select Case PropertyName
            Case "AcademicYear"

                Return If(XperiosViewModel.CurrentConfiguration.BillSchoolsByFinancialYear, TortenixCoreEnums.CheckVisibilityEnum.ForceVisible, TortenixCoreEnums.CheckVisibilityEnum.ForceNotVisible)

            Case "ContactName"

                ' This is an exact type comparison, so a type derived from ContactViewModel does
                ' not match and the contact name stays hidden.
                Return If(RootViewModel.GetType Is GetType(ContactViewModel), TortenixCoreEnums.CheckVisibilityEnum.ForceVisible, TortenixCoreEnums.CheckVisibilityEnum.ForceNotVisible)

            Case Else

                Return MyBase.UserCodeCheckVisibility(PropertyName)

        End Select

    End Function

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)

        ' The base handler runs first. Afterwards, Status and PONumber changes flag the root view
        ' model as modified, but only while the parent collection is in edit mode.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        Select Case PropertyName

            Case "Status", "PONumber"

                If ParentCollection.EditMode Then
                    RootViewModel.Modified = True
                End If

            Case "AcademicYear"

                RaisePropertyChanged("AcademicYear_DisplayName")

            Case Else

                Exit Select

        End Select


    End Sub

    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)

        Select Case LKName

            Case "ServiceType"

                ' Keeps only non-archived service types whose category is 10; every item must
                ' implement ILKServiceTypeViewModel, or DirectCast throws InvalidCastException.
                Return LKList.Where(Function(x) DirectCast(x, ILKServiceTypeViewModel).ServiceTypeCategory = 10 AndAlso DirectCast(x, ILKServiceTypeViewModel).Archive = False).ToList

            Case Else

                Return MyBase.FilterLookup(LKName, LKList)

        End Select

    End Function

    Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean

        Select Case propertyName

            Case "Status"
                ' Returning True tells the caller to use the localized "Archived" text; returning
                ' False for a live record keeps default formatting and skips the base handler.
                If Archive Then
                    FormattedValue = XperiosLanguage.GetLanguageString("Archived", "Archived")
                    Return True
                Else
                    Return False
                End If

            Case Else

                Return MyBase.UserGetFormattedValue(propertyName, FormattedValue)

        End Select

    End Function

    Public Sub PrintSLA()
        Dim printURL As String
        ' With financial-year billing, the path is
        ' {portal}/contactassociation/viewprintsla/{CustomerID}/{SLA}/{empty
        ' Guid}/{FinancialYear}/0; otherwise the academic year takes the third slot and the fourth
        ' is 0.
        If XperiosViewModel.CurrentConfiguration.BillSchoolsByFinancialYear Then
            printURL = String.Format("{0}/contactassociation/viewprintsla/{1}/{2}/{3}/{4}/0",
                                      WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix),
                                      XperiosViewModel.CurrentCustomerModel.CustomerID.ToString, SLA.ToString, Guid.Empty, FinancialYear.ToString)
        Else
            printURL = String.Format("{0}/contactassociation/viewprintsla/{1}/{2}/{3}/0/0",
                                           WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix),
                                           XperiosViewModel.CurrentCustomerModel.CustomerID.ToString, SLA.ToString, AcademicYear.ToString)
        End If
        ' UseShellExecute = True lets the shell open the URL in its default handler; without it,
        ' Process.Start would try to run the URL as an executable.
        Dim sInfo As ProcessStartInfo = New ProcessStartInfo(printURL) With {.UseShellExecute = True}
        Dim x = Process.Start(sInfo)
    End Sub

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        ' The server is called only when no model is loaded yet; otherwise a fresh
        ' ServerReplyContext is returned without contacting it.
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If

        Return New ServerReplyContext

    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Return Await GetItemAsync(SLA, IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored before the update check, so it is kept even when no reload happens.
        Me.IncludeDependantsMask = IncludeDependantsMask

        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        ' Lookups load here only for a standalone item; items owned by a collection skip this
        ' step.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim reply As ServerModelReplyContext(Of SLAModel) = Await New SLAProxy(UseMaster, False).GetSLAModelAsync(ID)

        If reply.Success Then

            ' A successful reply with no model is turned into a failure carrying a not-found error
            ' for the ID.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("SLA with ID {0} not found", ID), "", "")
                Return reply.ToServerReplyContext
            End If

            ' The model is assigned before the linked-table and after-get steps so they work on
            ' it, and Modified is cleared last so changes made while loading do not leave the item
            ' dirty.
            ItemModel = reply.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Modified = False

        End If

        Return reply.ToServerReplyContext

    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' Returns a completed, empty reply, so loading the item fetches no linked tables.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function

End Class
