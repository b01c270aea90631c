' Partial part of HireViewModel that adds per-field display rules, lookup handling and
' hire-assignment access on top of the rest of the class. Each optional lookup field pairs an
' _IsChecked flag that mirrors whether the nullable value is set with a _Visible flag. The
' _Visible flag first asks UserCodeCheckVisibility for an override, then falls back to the default
' rule. The assignment list is reached through HireAssignmentViewModelCollection, which must be
' assigned before CurrentHireAssignmentViewModel or AddHireAssignment is used. The academic-year
' lookup item is resolved from the parent collection or the view model's own list and cached
' between reads.
Option Strict On
Option Explicit On
Option Infer On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
#Region "LK Stuff"
#Region "LK Term6InvoiceLineID Value"

    ''' <summary>
    ''' The flag is derived from the nullable value, so there is no separate backing field. Clearing
    ''' the flag erases Term6InvoiceLineID, while setting it True leaves the value as it is.
    ''' </summary>
    Public Overrides Property Term6InvoiceLineID_IsChecked As Boolean
        Get
            Return Term6InvoiceLineID.HasValue
        End Get
        Set(NewVal As Boolean)
            ' Captures the state before any change so that PropertyModified receives the previous
            ' value alongside True.
            Dim AssignedLastTime As Boolean = Term6InvoiceLineID.HasValue
            If NewVal = False Then
                Term6InvoiceLineID = Nothing
            End If
            RaisePropertyChanged("Term6InvoiceLineID_IsChecked")
            ' Visibility is raised too, because in View mode the field's visibility depends on
            ' whether a value exists.
            RaisePropertyChanged("Term6InvoiceLineID_Visible")
            PropertyModified("Term6InvoiceLineID_IsChecked", AssignedLastTime, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Term6InvoiceLineID_Visible As Boolean
        Get
            ' In VB, assigning to the property name sets the getter's return value. For example,
            ' with UseDefault in View mode and no value, the field is hidden; in any other mode it
            ' is shown so it can be edited.
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID")
                Case CheckVisibilityEnum.IsHidden
                    Term6InvoiceLineID_Visible = False
                Case CheckVisibilityEnum.IsVisible
                    Term6InvoiceLineID_Visible = True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        If Term6InvoiceLineID.HasValue Then
                            Term6InvoiceLineID_Visible = True
                        Else
                            Term6InvoiceLineID_Visible = False
                        End If
                    Else
                        Term6InvoiceLineID_Visible = True
                    End If
                ' Any override result outside the three known cases hides the field.
                Case Else
                    Term6InvoiceLineID_Visible = False
            End Select
        End Get
    End Property

#End Region

#Region "LK TransferedFrom Value"



    ''' <summary>
    ''' Follows the same pattern as Term6InvoiceLineID_IsChecked: the flag reflects HasValue, and
    ''' unchecking sets TransferedFrom to Nothing.
    ''' </summary>
    Public Overrides Property TransferedFrom_IsChecked As Boolean
        Get
            Return TransferedFrom.HasValue
        End Get
        Set(NewVal As Boolean)
            Dim AssignedLastTime As Boolean = TransferedFrom.HasValue
            If NewVal = False Then
                TransferedFrom = Nothing
            End If
            RaisePropertyChanged("TransferedFrom_IsChecked")
            RaisePropertyChanged("TransferedFrom_Visible")
            PropertyModified("TransferedFrom_IsChecked", AssignedLastTime, True)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same rule set, keyed on "TransferedFrom". Under the default rule, the field is
    ''' hidden only in View mode when TransferedFrom has no value.
    ''' </summary>
    Public Overrides ReadOnly Property TransferedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom")
                Case CheckVisibilityEnum.IsHidden
                    TransferedFrom_Visible = False
                Case CheckVisibilityEnum.IsVisible
                    TransferedFrom_Visible = True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        If TransferedFrom.HasValue Then
                            TransferedFrom_Visible = True
                        Else
                            TransferedFrom_Visible = False
                        End If
                    Else
                        TransferedFrom_Visible = True
                    End If
                Case Else
                    TransferedFrom_Visible = False
            End Select
        End Get
    End Property

#End Region


#Region "LK VATCode Value"



    ''' <summary>
    ''' Unlike the other flags, checking this one also picks a value: it assigns the first entry of
    ''' AvailableVATCodeLK, replacing any current selection.
    ''' </summary>
    Public Overrides Property VATCode_IsChecked As Boolean
        Get
            Return VATCode.HasValue
        End Get
        Set(NewVal As Boolean)
            Dim AssignedLastTime As Boolean = VATCode.HasValue
            If NewVal = False Then
                VATCode = Nothing
            ElseIf Me.AvailableVATCodeLK.Count = 0 Then
                DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
            Else
                ' Assignment goes through the lookup property rather than VATCode directly, so
                ' that property's setter is what updates the underlying code.
                VATCode_VATCodeLK = AvailableVATCodeLK(0)
                RaisePropertyChanged("VATCode_VATCodeLK")
            End If
            RaisePropertyChanged("VATCode_IsChecked")
            RaisePropertyChanged("VATCode_Visible")
            PropertyModified("VATCode_IsChecked", AssignedLastTime, True)
        End Set
    End Property


#End Region

#Region "VATRate Value"


    ''' <summary>
    ''' VATRate is not nullable here, so zero stands for "nothing to show". For example, in View
    ''' mode a rate of 0 hides the field, while 20 shows it.
    ''' </summary>
    Public Overrides ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case CheckVisibilityEnum.IsHidden
                    VATRate_Visible = False
                Case CheckVisibilityEnum.IsVisible
                    VATRate_Visible = True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        If VATRate = 0 Then
                            VATRate_Visible = False
                        Else
                            VATRate_Visible = True
                        End If
                    Else
                        VATRate_Visible = True
                    End If
                Case Else
                    VATRate_Visible = False
            End Select
        End Get
    End Property

#End Region

#Region "VATValue Value"


    ''' <summary>
    ''' Same as VATRate_Visible but tested against VATValue. A zero amount is hidden only in View
    ''' mode.
    ''' </summary>
    Public Overrides ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case CheckVisibilityEnum.IsHidden
                    VATValue_Visible = False
                Case CheckVisibilityEnum.IsVisible
                    VATValue_Visible = True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.View Then
                        If VATValue = 0 Then
                            VATValue_Visible = False
                        Else
                            VATValue_Visible = True
                        End If
                    Else
                        VATValue_Visible = True
                    End If
                Case Else
                    VATValue_Visible = False
            End Select
        End Get
    End Property

#End Region

#Region "Formatted Values"
    ''' <summary>
    ''' UserGetFormattedValue is called first with the return variable as its second argument. Only
    ''' when it returns False is the currency format {0:c} applied, which uses the current culture's
    ''' currency symbol and decimals.
    ''' </summary>
    Public ReadOnly Property VATValue_Formatted As String
        Get
            VATValue_Formatted = ""
            If UserGetFormattedValue("VATValue", VATValue_Formatted) = False Then
                VATValue_Formatted = String.Format("{0:c}", VATValue)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the plain default string of the number, with no percent sign or rounding
    ''' applied.
    ''' </summary>
    Public ReadOnly Property VATRate_Formatted As String
        Get
            VATRate_Formatted = ""
            If UserGetFormattedValue("VATRate", VATRate_Formatted) = False Then
                VATRate_Formatted = String.Format("{0}", VATRate)
            End If
        End Get
    End Property
#End Region
#End Region


#Region "Standard ViewModel Code"

#Region "Standard ViewModel Properties"
    Public Property HireAssignmentViewModelCollection As HireAssignmentViewModelCollection


    ''' <summary>
    ''' Delegates to the collection's current item instead of keeping its own field. The change
    ''' notification is raised only when ChangePropertyValue returns True.
    ''' </summary>
    Public Property CurrentHireAssignmentViewModel As HireAssignmentViewModel
        Get
            Return HireAssignmentViewModelCollection.CurrentListViewModel
        End Get
        Set(value As HireAssignmentViewModel)
            If ChangePropertyValue(HireAssignmentViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentHireAssignmentViewModel")
            End If
        End Set
    End Property

#End Region

#Region "Initialisation And Setup"

#End Region

#Region "Load Data Functions"


    ''' <summary>
    ''' Awaits LoadLinkedTablesAsync and hands its ServerReplyContext back to the caller unchanged.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await LoadLinkedTablesAsync()
    End Function

#End Region


#Region "Add And Delete Functions"
    ''' <summary>
    ''' ItemModel creates the model. The new view model is bound to the assignment collection, and
    ''' Modified is set so the parent is flagged as changed.
    ''' </summary>
    Public Function AddHireAssignment() As HireAssignmentViewModel
        Dim MyModel As HireAssignmentModel = ItemModel.AddHireAssignment()
        Dim MyViewModel As New HireAssignmentViewModel(HireAssignmentViewModelCollection, True, MyModel, Nothing, True)
        Modified = True
        ' Refreshing with LastRecord makes the collection position on its last record after
        ' reloading the list.
        HireAssignmentViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LastRecord)
        Return MyViewModel
    End Function
#End Region

#Region "Save Data Procedures"

#End Region

#End Region


#Region "LK ViewModel Stuff"


#Region "Load LK ViewModel"
    ''' <summary>
    ''' Each call replaces LKViewModel with a fresh LKHireViewModel backed by a new, empty
    ''' LKHireModel.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim MyLK As New LKHireViewModel
        MyLK.LKHireModel = New LKHireModel
        LKViewModel = MyLK
    End Sub

#End Region

#End Region

#Region "AcademicYear Lookup Control"
    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            ' An unset AcademicYear always yields Nothing, whatever lookup lists exist.
            If AcademicYear.HasValue Then
                ' GetType Is compares exact types, so only a parent that is precisely
                ' AcademicYearViewModel supplies its own lookup view model here.
                If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, AcademicYearViewModel).LKAcademicYearViewModel
                ElseIf Not ParentCollection Is Nothing AndAlso (ParentCollection.AcademicYearLK Is Nothing) Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso AcademicYearLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached item is reused while its ID still matches AcademicYear. Otherwise
                    ' the list is scanned linearly, and the first item with a matching ID is
                    ' cached.
                    If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
                        If Not ParentCollection Is Nothing Then
                            For Each Item As LKAcademicYearViewModel In ParentCollection.AcademicYearLK
                                If Item.ID = AcademicYear Then
                                    m_AcademicYear_AcademicYearLK = Item
                                    Exit For
                                End If
                            Next
                        Else
                            For Each Item As LKAcademicYearViewModel In AcademicYearLK
                                If Item.ID = AcademicYear Then
                                    m_AcademicYear_AcademicYearLK = Item
                                    Exit For
                                End If
                            Next

                        End If
                    End If
                    Return m_AcademicYear_AcademicYearLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKAcademicYearViewModel)
            ' The new item is stored first, so the getter's cache check sees it immediately.
            m_AcademicYear_AcademicYearLK = value
            If Not m_AcademicYear_AcademicYearLK Is Nothing Then
                ' AcademicYear is only written when the ID differs or was unset, which avoids
                ' marking the record modified for the same choice. Assigning Nothing leaves
                ' AcademicYear unchanged.
                If AcademicYear <> m_AcademicYear_AcademicYearLK.ID OrElse Not AcademicYear.HasValue Then
                    AcademicYear = m_AcademicYear_AcademicYearLK.ID
                    ' When attached, the change is flagged on the parent collection rather than on
                    ' this item.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            ' In design mode, a placeholder is returned so the designer does not need lookup data.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Returns the resolved lookup item's DisplayName, or Nothing when no item
                ' resolves.
                Dim vm As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If vm Is Nothing Then Return Nothing
                Return vm.DisplayName

            End If
        End Get
    End Property



#End Region

End Class
