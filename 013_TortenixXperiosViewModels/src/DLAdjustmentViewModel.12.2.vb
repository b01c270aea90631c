' Adds debtor and discount-code lookup properties to the adjustment view model. The discount-code
' entry is resolved from the owning DiscountCodeViewModel when that is the parent. Otherwise it is
' found by ID in the parent collection's list, or in this instance's own list when there is no
' parent collection, and the match is cached in m_DiscountCodeID_DiscountCodeLK. In design mode
' the properties return fixed placeholders.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel










  <VSEditor("tblDebtor", "Archive")>
  Public ReadOnly Property Debtor_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      ' A missing debtor lookup or a Nothing Archive both give False, so callers never receive
      ' Nothing.
      Return If(Me.Debtor_DebtorLK?.Archive, False)
    End Get
  End Property

#Region "LK Properties"
#Region "DiscountCodeLK"
  Public Property DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
    Get
      If Me.DiscountCodeID Is Nothing Then Return Nothing
      ' The type test matches exactly, so a subclass of DiscountCodeViewModel falls through to the
      ' list search.
      If Me.ParentCollection IsNot Nothing AndAlso
                Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(DiscountCodeViewModel) Then
        Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, DiscountCodeViewModel).LKDiscountCodeViewModel
      ElseIf Me.ParentCollection IsNot Nothing AndAlso
                   Me.ParentCollection.DiscountCodeLK Is Nothing Then
        ' With a parent collection that has no lookup list, this instance's own DiscountCodeLK is
        ' never consulted.
        Return Nothing
      ElseIf Me.ParentCollection Is Nothing AndAlso
             Me.DiscountCodeLK Is Nothing Then
        Return Nothing
      Else
        ' The list is searched when no entry is cached yet or the cached entry's ID no longer
        ' equals DiscountCodeID. When no list item matches, the previous cached entry is returned
        ' unchanged. DiscountCodeID was checked for Nothing above, so the comparison always gives
        ' True or False here rather than Nothing.
        If Me.m_DiscountCodeID_DiscountCodeLK Is Nothing OrElse Me.m_DiscountCodeID_DiscountCodeLK.ID <> Me.DiscountCodeID Then
          If Me.ParentCollection IsNot Nothing Then
            For Each itm In Me.ParentCollection.DiscountCodeLK
              If itm.ID = Me.DiscountCodeID Then
                Me.m_DiscountCodeID_DiscountCodeLK = itm
                Exit For
              End If
            Next
          Else
            For Each itm In Me.DiscountCodeLK
              If itm.ID = Me.DiscountCodeID Then
                Me.m_DiscountCodeID_DiscountCodeLK = itm
                Exit For
              End If
            Next
          End If
        End If
        Return Me.m_DiscountCodeID_DiscountCodeLK
      End If
    End Get
    Set(value As LKDiscountCodeViewModel)
      Me.m_DiscountCodeID_DiscountCodeLK = value
      ' Assigning Nothing clears the cache but leaves DiscountCodeID as it was.
      If Me.m_DiscountCodeID_DiscountCodeLK IsNot Nothing Then
        ' When DiscountCodeID is Nothing the <> gives Nothing, so the Is Nothing test is what lets
        ' a first assignment copy the ID.
        If Me.DiscountCodeID <> Me.m_DiscountCodeID_DiscountCodeLK.ID Or Me.DiscountCodeID Is Nothing Then
          Me.DiscountCodeID = Me.m_DiscountCodeID_DiscountCodeLK.ID
          ' An attached item marks its parent collection as modified rather than itself.
          If Me.Attached = True Then
            Me.ParentCollection.Modified = True
          Else
            Me.Modified = True
          End If
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property DiscountCodeID_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
      ' Gives Nothing when no lookup entry resolves.
      Return Me.DiscountCodeID_DiscountCodeLK?.DisplayName
    End Get
  End Property

#Region "DiscountCode"
#End Region


#Region "DiscountCodeType"

#End Region

#Region "DiscountCodeValue"
#End Region

#Region "NoOfUses"
#End Region
#End Region


#End Region


End Class
