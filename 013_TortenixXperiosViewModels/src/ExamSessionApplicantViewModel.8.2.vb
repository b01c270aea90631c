Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel


    <VSEditor("tblExamSessionApplicant", "UnavailableDates", MaxLength:=256)>
    Public Property UnavailableDates() As String
        Get
            If IsDesignMode Then
                Return "(UnavailableDates Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return DirectCast(ItemModel, ExamSessionApplicantModel).UnavailableDates
            Else
                Return LKExamSessionApplicantViewModel?.GetValue(Of System.String)("UnavailableDates")
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored without error, so this field cannot be cleared to Nothing
            ' through the property. VATCode, by contrast, accepts Nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue overwrites it, so
                ' PropertyModified receives the value as it was before the edit.
                Dim OldValue As System.String = DirectCast(ItemModel, ExamSessionApplicantModel).UnavailableDates
                If ChangePropertyValue(DirectCast(ItemModel, ExamSessionApplicantModel).UnavailableDates, value, NameOf(UnavailableDates)) Then
                    RaisePropertyChanged(NameOf(UnavailableDates))
                End If
                ' The record is marked modified even when ChangePropertyValue reports no change,
                ' so assigning the current value still flags the row and the parent collection.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(UnavailableDates), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UnavailableDates_Label() As String
        Get
            Dim DisplayLabel As String = ""
            If Not UserGetLabelDsc(NameOf(ExamSessionApplicantViewModel.UnavailableDates), DisplayLabel) Then
                DisplayLabel = XperiosLanguage.GetLanguageString("UnavailableDates", "Unavailable Dates")
            End If
            Return DisplayLabel
        End Get
    End Property
    Public ReadOnly Property UnavailableDates_Visible() As Boolean
        Get
            ' Hidden and Shown are fixed. NotEmpty hides the field only in Browse mode when it has
            ' no value. Any other result hides it.
            Select Case UserCodeCheckVisibility(NameOf(ExamSessionApplicantViewModel.UnavailableDates))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Visual Basic, comparing a Nothing string with "" is True, so a
                        ' missing value is hidden in Browse mode just like an empty one.
                        If UnavailableDates = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property UnavailableDates_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(ExamSessionApplicantViewModel.UnavailableDates))
            If ToolTip = "" Then
                ToolTip = ""
            End If
            Return ToolTip
        End Get
    End Property

    Public Overrides Property VATCode() As Guid?
        Get
            If IsDesignMode Then
                ' Design mode returns a Guid with a value, so VATCode_IsChecked reads True in the
                ' designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If DirectCast(ItemModel, ExamSessionApplicantModel).VATCode.HasValue Then
                    Return DirectCast(ItemModel, ExamSessionApplicantModel).VATCode
                Else
                    Return Nothing
                End If
            Else
                Return LKExamSessionApplicantViewModel?.GetValue(Of System.Guid?)("VATCode")
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Guid? = DirectCast(ItemModel, ExamSessionApplicantModel).VATCode
                If ChangePropertyValue(DirectCast(ItemModel, ExamSessionApplicantModel).VATCode, value, NameOf(VATCode)) Then
                    RaisePropertyChanged(NameOf(VATCode))
                    ' Visibility and the lookup entry both derive from VATCode, so they are
                    ' re-announced with it.
                    RaisePropertyChanged(NameOf(VATCode_Visible))
                    RaisePropertyChanged(NameOf(VATCode_VATCodeLK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(VATCode), OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATCode_Label() As String
        Get
            Dim DisplayLabel As String = ""
            If Not UserGetLabelDsc(NameOf(ExamSessionApplicantViewModel.VATCode), DisplayLabel) Then
                DisplayLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return DisplayLabel
        End Get
    End Property
    Public Overrides Property VATCode_IsChecked() As Boolean
        Get
            Return VATCode IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The state is captured before VATCode is touched, so PropertyModified gets the
            ' pre-edit checkbox state.
            Dim CurrentValue As Boolean = VATCode IsNot Nothing
            If value = False Then
                VATCode = Nothing
            Else
                ' Checking the box needs at least one VAT code to choose from. With none, a
                ' message is shown and VATCode stays Nothing.
                If AvailableVATCodeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & VATCode_Label, $"No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                Else
                    ' Checking the box selects the first entry of AvailableVATCodeLK, not one
                    ' chosen by the user.
                    VATCode_VATCodeLK = AvailableVATCodeLK(0)
                    RaisePropertyChanged(NameOf(VATCode_VATCodeLK))
                End If
            End If
            ' Change notification is raised even when no VAT code could be picked. The binding
            ' then rereads the getter, which returns False because VATCode is still Nothing, so
            ' the checkbox falls back to unchecked.
            RaisePropertyChanged(NameOf(VATCode_IsChecked))
            RaisePropertyChanged(NameOf(VATCode_Visible))
            PropertyModified(NameOf(VATCode_IsChecked), CurrentValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ExamSessionApplicantViewModel.VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If VATCode Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property VATCode_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(ExamSessionApplicantViewModel.VATCode))
            If ToolTip = "" Then
                ToolTip = ""
            End If
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property VATRate_Formatted() As String
        Get
            Dim DisplayValue As String = ""
            If Not UserGetFormattedValue(NameOf(ExamSessionApplicantViewModel.VATRate), DisplayValue) Then
                ' Default formatting uses the current culture with no percent sign, so a rate of
                ' 0.2 shows as "0.2" or "0,2" depending on the culture.
                DisplayValue = $"{VATRate}"
            End If
            Return DisplayValue
        End Get
    End Property
    Public Overrides Property VATRate() As Single
        Get
            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return DirectCast(ItemModel, ExamSessionApplicantModel).VATRate
            Else
                Return LKExamSessionApplicantViewModel?.GetValue(Of System.Single)("VATRate")
            End If
        End Get
        Set(value As Single)
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Single = DirectCast(ItemModel, ExamSessionApplicantModel).VATRate
                If ChangePropertyValue(DirectCast(ItemModel, ExamSessionApplicantModel).VATRate, value, NameOf(VATRate)) Then
                    RaisePropertyChanged(NameOf(VATRate))
                    RaisePropertyChanged(NameOf(VATRate_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(VATRate), OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATRate_Label() As String
        Get
            Dim DisplayLabel As String = ""
            If Not UserGetLabelDsc(NameOf(ExamSessionApplicantViewModel.VATRate), DisplayLabel) Then
                DisplayLabel = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return DisplayLabel
        End Get
    End Property
    Public Overrides ReadOnly Property VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ExamSessionApplicantViewModel.VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Under NotEmpty a rate of 0 counts as empty and is hidden in Browse mode.
                        If VATRate = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property VATRate_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(ExamSessionApplicantViewModel.VATRate))
            If ToolTip = "" Then
                ToolTip = ""
            End If
            Return ToolTip
        End Get
    End Property
    Public ReadOnly Property VATValue_Formatted() As String
        Get
            Dim DisplayValue As String = ""
            If Not UserGetFormattedValue(NameOf(ExamSessionApplicantViewModel.VATValue), DisplayValue) Then
                ' The "c" format uses the current culture's currency symbol and decimal places, so
                ' 12.5 shows as "£12.50" under en-GB.
                DisplayValue = $"{VATValue:c}"
            End If
            Return DisplayValue
        End Get
    End Property
    Public Overrides Property VATValue() As System.Decimal
        Get
            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return DirectCast(ItemModel, ExamSessionApplicantModel).VATValue
            Else
                Return LKExamSessionApplicantViewModel?.GetValue(Of System.Decimal)("VATValue")
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Decimal = DirectCast(ItemModel, ExamSessionApplicantModel).VATValue
                If ChangePropertyValue(DirectCast(ItemModel, ExamSessionApplicantModel).VATValue, value, NameOf(VATValue)) Then
                    RaisePropertyChanged(NameOf(VATValue))
                    RaisePropertyChanged(NameOf(VATValue_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(VATValue), OldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property VATValue_Label() As String
        Get
            Dim DisplayLabel As String = ""
            If Not UserGetLabelDsc(NameOf(ExamSessionApplicantViewModel.VATValue), DisplayLabel) Then
                DisplayLabel = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return DisplayLabel
        End Get
    End Property
    Public Overrides ReadOnly Property VATValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ExamSessionApplicantViewModel.VATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A VAT amount of exactly 0 counts as empty and is hidden in Browse mode
                        ' under NotEmpty.
                        If VATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property VATValue_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(ExamSessionApplicantViewModel.VATValue))
            If ToolTip = "" Then
                ToolTip = ""
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Typed access to LKViewModel, which InitLookupViewModel and LoadLookupsAsync replace.
    ''' </summary>
    Public ReadOnly Property LKExamSessionApplicantViewModel() As LKExamSessionApplicantViewModel
        Get
            Return LKViewModel
        End Get
    End Property


    ''' <summary>
    ''' Every field is assigned before InitialiseViewModel, so that call runs on a fully populated
    ''' instance.
    ''' </summary>
    Public Sub New(ParentCollection As ExamSessionApplicantsViewModel, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
        MyBase.New
        MyBase.ParentListCollection = ParentCollection
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only attached instances are added to the parent's VmList. Detached ones are never
        ' registered there.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "ExamSessionApplicants"
        Me.InitialiseViewModel()
    End Sub

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' GetItemAsync runs only while ItemLoaded is False, so repeat calls do not reload the
        ' item.
        If Not ItemLoaded Then
            Await GetItemAsync()
        End If
    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The Using block disposes the frame even when the base call throws.
        Using StackFrame As New StackFrame(Me, Reflection.MethodBase.GetCurrentMethod, "IncludeDependantsMask", LogParams:=New String() {IncludeDependantsMask})
            Return Await MyBase.GetItemAsync(IncludeDependantsMask)
        End Using
    End Function
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Using StackFrame As New StackFrame(Me, Reflection.MethodBase.GetCurrentMethod, "ID", "IncludeDependantsMask", LogParams:=New String() {ID, IncludeDependantsMask})
            Return Await MyBase.GetItemAsync(ID, IncludeDependantsMask)
        End Using
    End Function
    Protected Friend Overloads Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Using StackFrame As New StackFrame(Me, Reflection.MethodBase.GetCurrentMethod)
            Return Await LoadLinkedTablesAsync()
        End Using
    End Function

    ''' <summary>
    ''' No linked tables are loaded for this item. An empty reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Using StackFrame As New StackFrame(Me, Reflection.MethodBase.GetCurrentMethod)
            Return New ServerReplyContext
        End Using
    End Function
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Using StackFrame As New StackFrame(Me, Reflection.MethodBase.GetCurrentMethod)
            Return Await MyBase.SaveDataAsync()
        End Using
    End Function
    Public Async Function UpdateLKDataAsync(ExamSessionApplicantProxy As ExamSessionApplicantProxy) As Task
        Using StackFrame As New StackFrame(Me, Reflection.MethodBase.GetCurrentMethod)
            ' The item model is reloaded from the proxy in place. Nothing happens when there is no
            ' item model, and no property change is raised here.
            If ItemModel IsNot Nothing Then
                With DirectCast(ItemModel, ExamSessionApplicantModel)
                    .Load(ExamSessionApplicantProxy)
                End With
            End If
        End Using
    End Function
    ''' <summary>
    ''' Lookup view model over an empty model, matching the one LoadLookupsAsync creates.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim m_LKExamSessionApplicantViewModel As New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = New LKExamSessionApplicantModel}
        LKViewModel = m_LKExamSessionApplicantViewModel
    End Sub
    ''' <summary>
    ''' Each call replaces LKViewModel with a new lookup view model over an empty model. The result
    ''' is always True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Dim TokenSource As CancellationTokenSource
        Using StackFrame As New StackFrame(Me)
            TokenSource = StackFrame.TokenSource()
            Dim m_LKExamSessionApplicantViewModel As New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = New LKExamSessionApplicantModel}
            LKViewModel = m_LKExamSessionApplicantViewModel
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Resolution order: the owning BursaryViewModel's own lookup wins, then a missing lookup list
    ''' gives Nothing, then the cached entry is reused while its ID still equals Bursary1, and only
    ''' otherwise the list is scanned.
    ''' </summary>
    Public Property Bursary1_BursaryLK() As LKBursaryViewModel
        Get
            If Bursary1 IsNot Nothing Then
                ' GetType Is compares exact types, so a subclass of BursaryViewModel as owner does
                ' not take this branch. The owner's lookup is returned without checking its ID
                ' against Bursary1.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache spares a linear scan on every read. The scan keeps the first entry
                    ' whose ID matches.
                    If m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Bursary1 Then
                        If ParentCollection IsNot Nothing Then
                            For Each LKItem As LKBursaryViewModel In ParentCollection.BursaryLK
                                If LKItem.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = LKItem
                                    Exit For
                                End If
                            Next
                        Else
                            For Each LKItem As LKBursaryViewModel In BursaryLK
                                If LKItem.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = LKItem
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_Bursary1_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            ' Assigning Nothing clears the cached entry but leaves Bursary1 unchanged and sets no
            ' modified flag.
            m_Bursary1_BursaryLK = value
            If m_Bursary1_BursaryLK IsNot Nothing Then
                ' Bursary1 is compared with Nothing on its own because a nullable comparison with
                ' <> yields Nothing when Bursary1 has no value, and If treats that as False, so
                ' the first test alone would never assign an ID to an empty Bursary1.
                If Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Bursary1 Is Nothing Then
                    Bursary1 = m_Bursary1_BursaryLK.ID
                    ' Attached rows flag only the parent collection and unattached rows flag only
                    ' themselves. The field setters above set both.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Bursary1_DisplayName() As String
        Get
            If IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Nothing when no bursary entry resolves.
                Return Bursary1_BursaryLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc() As String
        Get
            If IsDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Return Bursary1_BursaryLK?.BursaryDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary1_BursaryDsc_Label() As String
        Get
            Dim DisplayLabel As String = ""
            If Not UserGetLabelDsc(NameOf(ExamSessionApplicantViewModel.Bursary1_BursaryDsc), DisplayLabel) Then
                DisplayLabel = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return DisplayLabel
        End Get
    End Property
    Public ReadOnly Property Bursary1_BursaryDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ExamSessionApplicantViewModel.Bursary1_BursaryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing = "" is True here, so a bursary with no lookup entry also counts
                        ' as empty and is hidden in Browse mode.
                        If Bursary1_BursaryDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive() As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                ' The lookup is read once into a local because each read of Bursary1_BursaryLK
                ' repeats the resolution steps.
                Dim LKItem As LKBursaryViewModel = Bursary1_BursaryLK
                ' With no bursary entry the field reads as not archived.
                If LKItem Is Nothing Then
                    Return False
                Else
                    Return LKItem.Archive
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary1_Archive_Label() As String
        Get
            Dim DisplayLabel As String = ""
            If Not UserGetLabelDsc(NameOf(ExamSessionApplicantViewModel.Bursary1_Archive), DisplayLabel) Then
                DisplayLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return DisplayLabel
        End Get
    End Property
    Public ReadOnly Property Bursary1_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ExamSessionApplicantViewModel.Bursary1_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    ' A Boolean is never empty, so NotEmpty always shows this field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
