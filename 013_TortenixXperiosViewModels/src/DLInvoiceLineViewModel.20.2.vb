' Exposes lookup-derived values for an invoice line: the selected VAT code item with its display
' name and archive flag, plus the subsidy's archive flag. The VAT lookup getter resolves the item
' from the line's numeric VATCode against a list shared by the parent collection, or the line's
' own list when detached, caching the match. Setting the lookup writes its ID back to VATCode and
' marks the owning collection or the line as modified. Each derived property returns a fixed
' placeholder in design mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio

Partial Public Class DLInvoiceLineViewModel

#Region "Viewmodel Properties"
#Region "Subsidy - Subsidy Details"

















































    <VSEditor("tblSubsidy", "Archive")>
    Public ReadOnly Property Subsidy_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Subsidy_SubsidyLK?.Archive
        End Get
    End Property



#End Region
#Region "VATCode - VAT Code"


    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            ' When the line belongs to a VAT code's own screen, that parent's lookup item is
            ' returned directly, ignoring VATCode.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
               ParentCollection.ParentUpdateableViewModel.GetType Is GetType(VATCodeViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, VATCodeViewModel).LKVATCodeViewModel
            Else
                If ParentCollection IsNot Nothing Then
                    If ParentCollection.VATCodeLK Is Nothing Then Return Nothing
                End If
                If ParentCollection Is Nothing Then
                    If VATCodeLK Is Nothing Then Return Nothing
                End If
                ' The cache is searched again only when empty or when its ID differs from VATCode,
                ' e.g. VATCode 3 with cached ID 2 triggers a scan.
                If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                    If ParentCollection IsNot Nothing Then
                        For Each item In ParentCollection.VATCodeLK
                            If item.ID = VATCode Then
                                m_VATCode_VATCodeLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item In VATCodeLK
                            If item.ID = VATCode Then
                                m_VATCode_VATCodeLK = item
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_VATCode_VATCodeLK
            End If
        End Get
        Set
            m_VATCode_VATCodeLK = value
            ' Assigning Nothing only clears the cache; VATCode and the modified flags stay
            ' unchanged.
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
                VATCode = m_VATCode_VATCodeLK.ID
                ' Attached lines report changes through the collection rather than their own flag.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If
            Return VATCode_VATCodeLK?.DisplayName
        End Get
    End Property











    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return VATCode_VATCodeLK?.Archive
        End Get
    End Property



#End Region
#End Region

#Region "Overrides - Generic Properties"


#End Region
End Class
