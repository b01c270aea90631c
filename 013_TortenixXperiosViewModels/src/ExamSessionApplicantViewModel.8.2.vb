' Exposes the VAT and first-bursary fields of the partial ExamSessionApplicantViewModel class for
' a bound view. A checkbox property switches a VAT code on or off, and formatted-text and
' visibility properties cover the VAT rate and value. Formatting and visibility ask the user-code
' hooks first and use built-in defaults only when the hooks decline. The bursary lookup maps the
' stored Bursary1 ID to a cached LKBursaryViewModel and back. The display name and archive flag
' both read through that lookup getter.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel



    ''' <summary>
    ''' Checked state is not stored; it is derived each time from whether VATCode is set.
    ''' </summary>
    Public Overrides Property VATCode_IsChecked() As Boolean
        Get
            Return VATCode IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The state before the change is captured so PropertyModified can record it.
            Dim CurrentValue As Boolean = VATCode IsNot Nothing
            If value = False Then
                VATCode = Nothing
            Else
                ' With no codes available a message is shown and nothing is selected, so the
                ' getter still reports False afterwards.
                If AvailableVATCodeLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & VATCode_Label, $"No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                Else
                    ' Checking the box defaults the selection to the first available code.
                    VATCode_VATCodeLK = AvailableVATCodeLK(0)
                    RaisePropertyChanged(NameOf(VATCode_VATCodeLK))
                End If
            End If
            RaisePropertyChanged(NameOf(VATCode_IsChecked))
            RaisePropertyChanged(NameOf(VATCode_Visible))
            PropertyModified(NameOf(VATCode_IsChecked), CurrentValue, True)
        End Set
    End Property



    Public ReadOnly Property VATRate_Formatted() As String
        Get
            Dim DisplayValue As String = ""
            ' The hook returns True when it has filled DisplayValue; otherwise the raw rate is
            ' interpolated without formatting.
            If Not UserGetFormattedValue(NameOf(ExamSessionApplicantViewModel.VATRate), DisplayValue) Then
                DisplayValue = $"{VATRate}"
            End If
            Return DisplayValue
        End Get
    End Property
    Public Overrides ReadOnly Property VATRate_Visible() As Boolean
        Get
            ' NotEmpty hides a zero rate only in Browse mode; in other view modes it stays shown
            ' so it can be entered. Unrecognised results hide the field.
            Select Case UserCodeCheckVisibility(NameOf(ExamSessionApplicantViewModel.VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Shown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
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
    Public ReadOnly Property VATValue_Formatted() As String
        Get
            Dim DisplayValue As String = ""
            If Not UserGetFormattedValue(NameOf(ExamSessionApplicantViewModel.VATValue), DisplayValue) Then
                ' The "c" format uses the current culture, e.g. 12.5 shows as "$12.50" under
                ' en-US.
                DisplayValue = $"{VATValue:c}"
            End If
            Return DisplayValue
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
                        ' Same NotEmpty rule as the rate: a zero value is hidden only while
                        ' browsing.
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





    Public Property Bursary1_BursaryLK() As LKBursaryViewModel
        Get
            If Bursary1 IsNot Nothing Then
                ' Under a parent whose exact type is BursaryViewModel, that parent's own lookup
                ' item is returned whatever Bursary1 holds. Subclasses fail the Is test and fall
                ' through to the ID search.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(BursaryViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is reused only while its ID equals Bursary1. Otherwise the parent
                    ' collection's list is searched, or this item's own list when it has no
                    ' parent, and the first match wins.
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
            ' Assigning Nothing clears only the cache; Bursary1 keeps its value.
            m_Bursary1_BursaryLK = value
            If m_Bursary1_BursaryLK IsNot Nothing Then
                ' If Bursary1 is Nothing, the <> comparison yields Nothing, which If treats as
                ' False, so the explicit Is Nothing test is needed for the first assignment.
                If Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Bursary1 Is Nothing Then
                    Bursary1 = m_Bursary1_BursaryLK.ID
                    ' Attached items flag their parent collection as modified instead of
                    ' themselves.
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
                ' Returns Nothing when no lookup item resolves.
                Return Bursary1_BursaryLK?.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive() As Boolean
        Get
            ' Both design mode and an unresolved lookup report not archived.
            If IsDesignMode Then
                Return False
            Else
                Dim LKItem As LKBursaryViewModel = Bursary1_BursaryLK
                If LKItem Is Nothing Then
                    Return False
                Else
                    Return LKItem.Archive
                End If
            End If
        End Get
    End Property

End Class
