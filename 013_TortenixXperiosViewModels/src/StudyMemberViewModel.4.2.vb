' Adds per-field UI state to StudyMemberViewModel: visibility flags, a tooltip, a formatted VAT
' rate, a VATCode checkbox and a cached AuditionApplicant lookup. Each visibility getter asks
' UserCodeCheckVisibility for the field: Hide gives False, Disable gives True, Dynamic gives True
' except where noted, and any other result gives False. The lookup getter starts a background load
' when its cached item no longer matches AuditionApplicant and returns the cache meanwhile. The
' setter writes the chosen ID back and marks the record modified.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region "UserCodeCheckVisibility"
    Public ReadOnly Property Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Study")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Disable
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' Both view-mode branches return True, so under Dynamic the Study field is
                    ' shown in every mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                        End Select
                    
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Study_ToolTip As String 
        Get
            Dim ToolTip As String = UserDefinedToolTip("Study")
            ' The result equals the user-defined tooltip either way; an empty one stays empty.
            If ToolTip = "" Then Return ""
            Return ToolTip
        End Get
    End Property





#End Region


#Region "Scalar Property Wrappers"


    Public Overrides ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Disable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' Under Dynamic, Tags is hidden only while adding with an empty value: Add
                    ' mode with Tags "" gives False, while Edit mode with "" gives True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        If "" = Tags Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property




    Public Overrides Property VATCode_IsChecked As Boolean
        Get
            Return VATCode.HasValue
        End Get
        Set(value As Boolean)
            ' The prior state is captured before any change so PropertyModified receives the old
            ' value.
            Dim m_OldValue As Boolean = VATCode.HasValue
            If value = False Then
                    VATCode = Nothing
                Else
                    ' With no lookup entries the user is told to define a VAT code, and no
                    ' selection is made.
                    If AvailableVATCodeLK.Count = 0 Then

                        BaseViewModel.DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                    
                    Else
                        ' Checking the box seeds the selection with the first available lookup
                        ' entry.
                        VATCode_VATCodeLK = AvailableVATCodeLK(0)
                        RaisePropertyChanged("VATCode_VATCodeLK")
                    End If

                End If
            ' These notifications are raised on every set, whichever branch ran, so the bound
            ' checkbox and VATCode visibility refresh.
            RaisePropertyChanged("VATCode_IsChecked")
            RaisePropertyChanged("VATCode_Visible")
            PropertyModified(Of Boolean)("VATCode_IsChecked", m_OldValue, True)
        End Set
    End Property



    Public Shadows ReadOnly Property VATRate_Formatted As String
        Get
            Dim m_Label As String = ""
            ' UserGetFormattedValue may fill m_Label by reference; when it returns False the plain
            ' value is used, e.g. a VATRate of 19 becomes "19".
            If Not UserGetFormattedValue("VATRate", m_Label) Then
                m_Label = String.Format("{0}", VATRate)
            End If
            Return m_Label
        End Get
    End Property



    Public Overrides ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Disable
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' As with Tags, a zero rate is hidden only in Add mode under Dynamic.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then
                        If 0 = VATRate Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Constructor and Load Methods"









#End Region

#Region "Lookup Collections"


#End Region

#Region "AuditionApplicant_AuditionApplicantLK foreign table properties wrapers."

    Public Property AuditionApplicant_AuditionApplicantLK As LKAuditionApplicantViewModel
        Get
            If AuditionApplicant.HasValue Then
                ' The load runs on Task.Run without being awaited, so this call returns the
                ' previous cache, possibly Nothing or stale, until the load completes.
                If m_AuditionApplicant_AuditionApplicantLK Is Nothing OrElse m_AuditionApplicant_AuditionApplicantLK.ID <> AuditionApplicant Then
                    Task.Run(Async Function()
                                 Await EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync()
                             End Function)
                End If
            Else
                ' Clearing the cache when there is no ID keeps a stale lookup from outliving a
                ' cleared foreign key.
                m_AuditionApplicant_AuditionApplicantLK = Nothing
            End If
            Return m_AuditionApplicant_AuditionApplicantLK
        End Get
        Set(value As LKAuditionApplicantViewModel)
            ' Assigning Nothing only clears the cache and leaves AuditionApplicant unchanged.
            m_AuditionApplicant_AuditionApplicantLK = value
            If m_AuditionApplicant_AuditionApplicantLK IsNot Nothing Then
                ' Or evaluates both sides: if AuditionApplicant is Nothing the comparison yields
                ' Nothing, Not HasValue yields True, and Nothing Or True is True, so the ID is
                ' still assigned.
                If AuditionApplicant <> m_AuditionApplicant_AuditionApplicantLK.ID Or Not AuditionApplicant.HasValue Then
                    AuditionApplicant = m_AuditionApplicant_AuditionApplicantLK.ID
                    ' An attached item flags its parent collection as modified; a detached one
                    ' flags itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionApplicant_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Returns Nothing until the lookup has loaded or when no applicant is set.
            Return AuditionApplicant_AuditionApplicantLK?.DisplayName
        End Get
    End Property













#End Region
End Class
