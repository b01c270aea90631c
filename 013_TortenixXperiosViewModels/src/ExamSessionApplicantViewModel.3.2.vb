Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel
Inherits PupilActivityViewModel

#Region "Fields"

    <VSEditor("tblExamSessionApplicant", "UnavailableDates", MaxLength:=256)>
    Public Property UnavailableDates As String
        Get
            ' Placeholder text lets the designer render the field without a loaded model.
            If Bootstrapper.IsDesignMode Then Return "(UnavailableDates Value)"
            ' ItemModel wins over the lookup view model. The lookup copy is read only when no item
            ' model is attached.
            If ItemModel IsNot Nothing Then
                Return ItemModel.UnavailableDates
            End If
            If LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of String)("UnavailableDates")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored, so from here the field can only be cleared with an
            ' empty string, never set to Nothing.
            If value Is Nothing Then Exit Property
            ' With no ItemModel, writes are dropped, even when the getter is reading from the
            ' lookup view model.
            If ItemModel Is Nothing Then Exit Property

            ' Captured before ChangePropertyValue, so PropertyModified receives the value held
            ' before the assignment.
            Dim oldValue = ItemModel.UnavailableDates
            If ChangePropertyValue(ItemModel.UnavailableDates, value, "UnavailableDates") Then
                RaisePropertyChanged("UnavailableDates")
            End If

            ' These flags are set whether or not ChangePropertyValue reported a change. Assigning
            ' the current value again still marks the record, its collection when attached, and
            ' this view model as modified.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("UnavailableDates", oldValue)
        End Set
    End Property

    Public ReadOnly Property UnavailableDates_Label As String
        Get
            Dim userDefinedLabel As String = ""
            ' A user-defined label, returned through the ByRef argument, takes precedence over the
            ' language string.
            If UserGetLabelDsc("UnavailableDates", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("UnavailableDates", "Unavailable Dates")
        End Get
    End Property

    Public ReadOnly Property UnavailableDates_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code overrides the view mode. When nothing is
            ' specified, Browse hides an empty value and every other mode shows the field. Any
            ' other result hides it.
            Select Case UserCodeCheckVisibility("UnavailableDates")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' In VB a Nothing string compares equal to "", so in Browse a missing
                            ' value hides the field just like an empty one.
                            If UnavailableDates = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UnavailableDates_ToolTip As String
        Get
            Dim userDefinedToolTip = Me.UserDefinedToolTip("UnavailableDates")
            ' A Nothing tooltip also compares equal to "" and falls back to the language string.
            If userDefinedToolTip = "" Then Return XperiosLanguage.GetLanguageString("UnavailableDates_ToolTip", "Enter Unavailable Dates")

            Return userDefinedToolTip
        End Get
    End Property

#End Region

    Public Overrides Property VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A present ItemModel with no code returns Nothing without consulting the lookup view
            ' model.
            If ItemModel IsNot Nothing Then
                If ItemModel.VATCode IsNot Nothing Then Return ItemModel.VATCode
                Return Nothing
            End If
            If LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Guid?)("VATCode")
            End If

            Return Nothing
        End Get
        Set(value As Guid?)
            ' Unlike UnavailableDates there is no Nothing guard, so assigning Nothing clears the
            ' VAT code.
            If ItemModel Is Nothing Then Exit Property

            ' Captured before the change, so PropertyModified gets the previous code.
            Dim oldValue = ItemModel.VATCode
            If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                RaisePropertyChanged("VATCode")
                ' Visibility and the resolved lookup depend on the code, so their bindings are
                ' refreshed along with the value.
                RaisePropertyChanged("VATCode_Visible")
                RaisePropertyChanged("VATCode_VATCodeLK")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VATCode", oldValue)
        End Set
    End Property

    Public Overrides ReadOnly Property VATCode_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("VATCode", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_ToolTip As String
        Get
            Dim userDefinedToolTip = Me.UserDefinedToolTip("VATCode")
            If userDefinedToolTip = "" Then Return XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")

            Return userDefinedToolTip
        End Get
    End Property


    Public Overrides Property VATRate As Single
        Get
            ' Design-time sample value; no model is consulted.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.VATRate
            If LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Single)("VATRate")
            End If

            ' Nothing for a Single is 0, so with neither model present the rate reads 0, not a
            ' null.
            Return Nothing
        End Get
        Set(value As Single)
            If ItemModel Is Nothing Then Exit Property

            Dim oldValue = ItemModel.VATRate
            If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
                RaisePropertyChanged("VATRate")
                ' Refreshes the formatted text bound alongside the raw rate.
                RaisePropertyChanged("VATRate_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VATRate", oldValue)
        End Set
    End Property

    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("VATRate", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
        End Get
    End Property

    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim userDefinedToolTip = Me.UserDefinedToolTip("VATRate")
            If userDefinedToolTip = "" Then Return XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")

            Return userDefinedToolTip
        End Get
    End Property


    Public Overrides Property VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.VATValue
            If LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("VATValue")
            End If

            ' Nothing for a Decimal is 0D, so with neither model present the value reads 0.
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property

            Dim oldValue = ItemModel.VATValue
            If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
                RaisePropertyChanged("VATValue")
                ' Refreshes the formatted text bound alongside the raw value.
                RaisePropertyChanged("VATValue_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VATValue", oldValue)
        End Set
    End Property

    Public Overrides ReadOnly Property VATValue_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("VATValue", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
        End Get
    End Property

    Public Overrides ReadOnly Property VATValue_ToolTip As String
        Get
            Dim userDefinedToolTip = Me.UserDefinedToolTip("VATValue")
            If userDefinedToolTip = "" Then Return XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")

            Return userDefinedToolTip
        End Get
    End Property


#Region "Ctor - EnsureItemLoaded - GetItem"

    ''' <summary>
    ''' Gets the ExamSessionApplicant for this view model.
    ''' </summary>
    Public ReadOnly Property LKExamSessionApplicantViewModel As LKExamSessionApplicantViewModel
        Get
            ' Exposes LKViewModel under its concrete lookup type, for typed GetValue reads in the
            ' getters above.
            Return LKViewModel
        End Get
    End Property

    '#### CTOR PAGE
    Public Sub New(ParentCollection As IPupilActivityViewModelCollection,
                   Attach As Boolean,
                   ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)
        ' Every field is assigned before attaching and before InitialiseViewModel, so both see a
        ' fully set instance.
        Me.ParentListCollection = ParentCollection
        ' The null-conditional leaves ParentViewModel as Nothing when no collection is passed.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        'Attach to collection
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' Set before InitialiseViewModel so initialisation sees this item type.
        ItemTypeDsc = "ExamSessionApplicants"

        ' Runs last, so it sees the parent, models, flags and ItemTypeDsc assigned above.
        InitialiseViewModel()
    End Sub


    '### LOAD PAGE   
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Needs ItemModel to be present; the cache load is keyed by its ID.
        Return Await ExamSessionApplicantCollection.EnsureExamSessionApplicantLoadedAsync(ItemModel.ID)
    End Function

    ''' <summary>
    ''' Get the item from the ServerbySession, if its not loaded already
    ''' Update the local (external layer) ExamSessionApplicant view model
    ''' </summary>
    ''' <param name="IncludeDependantsMask">Include ExamSessionApplicant_ANON, crap-huge!</param>
    Public Overloads Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext(0)
        Dim exSessApp = Await Serversession.ExamSessionApplicant_GetAsync(ItemModel.ID)
        ' When the server returns nothing, the reply carries NoContent. The lookup model, the
        ' LookupModelUpdated event and IsLoaded are all left untouched.
        If exSessApp Is Nothing Then
            reply.SetCode(System.Net.HttpStatusCode.NoContent, "ExamSessionApplicant Not Found")
            Return reply
        End If

        ' The lookup model is refreshed before the event is raised, so handlers read the new
        ' values.
        LKViewModel.LKExamSessionApplicantModel.UpdateFromModel(exSessApp)
        RaiseEvent LookupModelUpdated(LKViewModel.LKBaseModel, exSessApp)
        ' IsLoaded is set before any dependants are requested, so it stays True even if a
        ' dependant load below fails.
        IsLoaded = True

        ' And on the Integer mask is non-zero when the flag bit is set, which VB reads as True.
        ' The default mask of 0 loads no dependants. A mask combining both flags loads
        ' reservations first, then bus quotes.
        If IncludeDependantsMask And TortenixCoreEnums.ExamSessionApplicantDependantsEnum.ApplicantReservation_ANON Then
            reply.AddCommandResult(Await GetApplicantReservations_ANONAsync())
            ' The Boolean from TestReplyCode is not acted on here, so bus quotes are still
            ' requested after a failed reservations load, and the reply carries both results.
            reply.TestReplyCode()
        End If

        If IncludeDependantsMask And TortenixCoreEnums.ExamSessionApplicantDependantsEnum.BusQuote_ANON Then
            reply.AddCommandResult(Await GetBusQuotes_ANONAsync())
            reply.TestReplyCode()
        End If

        Return reply
    End Function


    '### GET ITEM
    ''' <summary>
    ''' Ensure the specified ID is in the local cache, then get the item.
    ''' </summary>
    ''' <param name="ID">Item to check cache and retreive</param>
    ''' <param name="IncludeDependantsMask">Include ExamSessionApplicant_ANON, crap-huge!</param>
    Public Overloads Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext(0)
        reply.AddCommandResult(Await ExamSessionApplicantCollection.EnsureExamSessionApplicantLoadedAsync(ID))
        ' Stops before the server fetch when TestReplyCode flags the cache-load result, so a
        ' failed ensure never overwrites the lookup model or sets IsLoaded.
        If reply.TestReplyCode() Then Return reply
        ' The inner overload fetches by ItemModel.ID, so the ID argument here only drives the
        ' cache check above.
        reply.AddCommandResult(Await GetItemAsync(IncludeDependantsMask))
        Return reply
    End Function


    ''' <summary>
    ''' Loads the linked tables for the current model
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await ExamSessionApplicantCollection.EnsureExamSessionApplicantLoadedAsync(ID)
    End Function


    ''' <summary>
    ''' Loads all linked tables for the current Model
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim result = New ServerReplyContext(TortenixCoreEnums.StatusType.ERR, 0)
        Return result
    End Function


#End Region

#Region "Update/Save"

    ''' <summary>
    ''' Save a single ExamSessionApplicant item to the server
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Save goes through the collection and passes only ItemModel. The Modified flags set by
        ' the setters are not cleared here.
        Return Await ExamSessionApplicantCollection.SaveAsync(ItemModel)
    End Function


    ''' <summary>
    ''' Update the view-model from the supplied proxy.
    ''' </summary>
    ''' <param name="ExamSessionApplicantProxy">Proxy - incoming</param>
    Public Async Function UpdateLKDataAsync(ExamSessionApplicantProxy As ExamSessionApplicantProxy) As Task
        ' The lookup model is updated before the event is raised. This body has no Await, so the
        ' returned Task is already complete on return.
        LKViewModel.LKExamSessionApplicantModel.UpdateFromModel(ExamSessionApplicantProxy)
        RaiseEvent LookupModelUpdated(LKViewModel.LKBaseModel, ExamSessionApplicantProxy)
    End Function


#End Region

#Region "Lookups"

    Protected Overrides Sub InitLookupViewModel()
        ' Gives the lookup view model an empty LKExamSessionApplicantModel, which GetItemAsync and
        ' UpdateLKDataAsync then fill through UpdateFromModel.
        Dim NewLKVm As New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = New LKExamSessionApplicantModel}
        LKViewModel = NewLKVm
    End Sub

    ''' <summary>
    ''' Completes synchronously and always reports success, since there are no lookups to load here.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        'Any lookups
        Return True
    End Function

#End Region

#Region "Linked Fields"

    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
            ' The null-conditional yields Nothing when no bursary is linked, and the Browse rule
            ' treats that as empty.
            Return Bursary1_BursaryLK?.BursaryDsc
        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("Bursary1_BursaryDsc", userDefinedLabel) Then Return userDefinedLabel
            ' Both bursaries use the same language key. Without a user-defined label, both show
            ' "Bursary"; only the UserGetLabelDsc keys differ by slot.
            Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Bursary1_BursaryDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("Bursary1_Archive", userDefinedLabel) Then Return userDefinedLabel
            ' Both Archive labels share the "Archive" language key. Only the user-defined label
            ' key tells the slots apart.
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Archive has no Browse emptiness check, so when user code specifies nothing
                    ' it is shown in every view mode.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
            Return Bursary2_BursaryLK?.BursaryDsc
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("Bursary2_BursaryDsc", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Bursary2_BursaryDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("Bursary2_Archive", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' With no linked booker this reads Nothing, which hides the field in Browse.
            Return Booker_ContactLK?.ContactName
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("Booker_ContactName", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property

    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Booker_ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim contactLK = Booker_ContactLK
            ' No linked booker reads as False, the same as a booker who is not an individual.
            If contactLK Is Nothing Then Return False
            Return contactLK.Individual
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("Booker_Individual", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("Individual", "Individual")
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean has no empty state, so when nothing is specified the field shows
                    ' in every mode.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Booker_ContactLK?.Title
        End Get
    End Property

    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("Booker_Title", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property

    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Booker_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Booker_ContactLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("Booker_FirstName", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Booker_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Booker_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MiddleName Value)"
            Return Booker_ContactLK?.MiddleName
        End Get
    End Property

    Public ReadOnly Property Booker_MiddleName_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("Booker_MiddleName", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
        End Get
    End Property

    Public ReadOnly Property Booker_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Booker_MiddleName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Booker_ContactLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("Booker_LastName", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Booker_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Booker_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
            Return Booker_ContactLK?.KnownAs
        End Get
    End Property

    Public ReadOnly Property Booker_KnownAs_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("Booker_KnownAs", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("KnownAs", "Known As")
        End Get
    End Property

    Public ReadOnly Property Booker_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Booker_KnownAs = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

End Class
