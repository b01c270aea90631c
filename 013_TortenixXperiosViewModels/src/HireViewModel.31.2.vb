Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel

  ' <LanguageName="Term6InvoiceLineID_ActivityRate">
#Region "Term6InvoiceLineID_ActivityRate Property"

#Region "Term6InvoiceLineID_ActivityRate Visible/ReadOnly"


#End Region

#End Region

  ' <LanguageName="Term6InvoiceLineID_PupilID">
#Region "Term6InvoiceLineID_PupilID Property"



#Region "Term6InvoiceLineID_PupilID Visible/ReadOnly"


#End Region

#End Region

  ' <LanguageName="Term6InvoiceLineID_PaidValue">
#Region "Term6InvoiceLineID_PaidValue Property"




#Region "Term6InvoiceLineID_PaidValue Visible/ReadOnly"


#End Region

#End Region

  ' <LanguageName="Term6InvoiceLineID_Reference">
#Region "Term6InvoiceLineID_Reference Property"



#Region "Term6InvoiceLineID_Reference Visible/ReadOnly"


#End Region

#End Region


#Region "TransferedFrom_Hire Link"

  ''' <summary>
  ''' Cached lookup for the hire named by TransferedFrom. The getter keeps it in step with that
  ''' key, so code that changes TransferedFrom directly does not need to clear this field.
  ''' </summary>
  Private m_TransferedFrom_HireLK As LKHireViewModel
  Public Property TransferedFrom_HireLK As LKHireViewModel
    Get
      ' With no key there is no linked hire. Clearing the cache here stops a hire that was
      ' loaded earlier from being returned after the key has been removed.
      If TransferedFrom Is Nothing Then
        m_TransferedFrom_HireLK = Nothing
      Else
        ' Else - check if we have the contents and then return the viewmodel from the instance values

        ' If the ID and the FK value are not the same then null the viewmodel so it can be loaded again
        If m_TransferedFrom_HireLK Is Nothing OrElse (m_TransferedFrom_HireLK.ID <> TransferedFrom) Then
          Call Task.Run(Function() OnTransferedFromChanged())
        End If
      End If

      ' This can be Nothing when there is no key. Every TransferedFrom_* property below relies
      ' on ?. to handle that case.
      Return m_TransferedFrom_HireLK
    End Get
    Set(value As LKHireViewModel)
      ' Setting Nothing only clears the cache and leaves TransferedFrom as it is. The next get
      ' will reload the old hire if a key is still set.
      m_TransferedFrom_HireLK = value
      If m_TransferedFrom_HireLK IsNot Nothing Then
        ' If the ForeignKey<>PrimaryKey then copy the PrimaryKey to the ForeignKey

        If ((TransferedFrom <> m_TransferedFrom_HireLK.ID) OrElse (TransferedFrom Is Nothing)) Then
          TransferedFrom = m_TransferedFrom_HireLK.ID

          ' Why to DirtyWithoutTrigger for something that is a Dirty update - This means that when 
          ' two fields are updated that are both in tblInvoiceLine the first field that is updated will 
          ' not trigger a UserDirty state which may evaluate the first value to be empty - 
          ' This means that the code will not run and one field which is required was not validation on the 
          ' onchange - The standard code is to always trigger dirty as per below
          If Attached Then
            ' When attached, the modified flag goes on the parent collection instead of this
            ' item. Both paths mark the change so that the change handling described above runs.
            ParentCollection.Modified = True
          Else
            Modified = True
          End If


        End If
      End If

    End Set
  End Property
  ''' <summary>Holds the Display Name for the TransferedFrom_Hire property</summary>
  Public ReadOnly Property TransferedFrom_DisplayName() As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(DisplayName)"

      ' Nothing when no hire is linked. Binding shows that as blank.
      Return TransferedFrom_HireLK?.DisplayName

    End Get
  End Property



#End Region

  ' <LanguageName="TransferedFrom_ApplicationDateTime">
#Region "TransferedFrom_ApplicationDateTime Property"





#Region "TransferedFrom_ApplicationDateTime Visible/ReadOnly"


#End Region

#End Region


  ' <LanguageName="TransferedFrom_OfferDate">
#Region "TransferedFrom_OfferDate Property"





#Region "TransferedFrom_OfferDate Visible/ReadOnly"


#End Region

#End Region


  ' <LanguageName="TransferedFrom_AcceptedDate">
#Region "TransferedFrom_AcceptedDate Property"





#Region "TransferedFrom_AcceptedDate Visible/ReadOnly"


#End Region

#End Region


  ' <LanguageName="TransferedFrom_FinishDate">
#Region "TransferedFrom_FinishDate Property"





#Region "TransferedFrom_FinishDate Visible/ReadOnly"


#End Region

#End Region

  ' <LanguageName="TransferedFrom_StartDate">
#Region "TransferedFrom_StartDate Property"





#Region "TransferedFrom_StartDate Visible/ReadOnly"


#End Region

#End Region

  ' <LanguageName="TransferedFrom_ServiceType">
#Region "TransferedFrom_ServiceType Property"




#Region "TransferedFrom_ServiceType Visible/ReadOnly"


#End Region

#End Region


  ' <LanguageName="TransferedFrom_Notes">
#Region "TransferedFrom_Notes Property"




#Region "TransferedFrom_Notes Visible/ReadOnly"


#End Region

#End Region


  ' <LanguageName="TransferedFrom_AdditionalInformationForm">
#Region "TransferedFrom_AdditionalInformationForm Property"




#Region "TransferedFrom_AdditionalInformationForm Visible/ReadOnly"


#End Region

#End Region


  ' <LanguageName="TransferedFrom_AdditionalInformationXML">
#Region "TransferedFrom_AdditionalInformationXML Property"




#Region "TransferedFrom_AdditionalInformationXML Visible/ReadOnly"


#End Region

#End Region


  ' <LanguageName="TransferedFrom_ResourceGroup">
#Region "TransferedFrom_ResourceGroup Property"



#Region "TransferedFrom_ResourceGroup Visible/ReadOnly"


#End Region

#End Region

End Class
