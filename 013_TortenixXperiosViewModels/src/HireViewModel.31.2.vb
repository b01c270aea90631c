Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel
  Inherits PupilActivityViewModel

  ' <LanguageName="Term6InvoiceLineID_ActivityRate">
#Region "Term6InvoiceLineID_ActivityRate Property"

#Region "Term6InvoiceLineID_ActivityRate Visible/ReadOnly"

  ''' <summary>Returns the visibility of the Term6InvoiceLineID_ActivityRate Property</summary>
  Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Visible As Boolean
    Get
      ' Visibility rule used by every _Visible property in this class. A user-code Hide or Show
      ' result wins outright. Context_Sensitive hides the field only in read-only view and only
      ' when it has no value. Any other result hides it.
      Select Case UserCodeCheckVisibility("Term6InvoiceLineID_ActivityRate")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          ' In every view mode except read-only the field is shown, even when it is empty, so it
          ' can still be seen while editing.
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' The field is shown in read-only view only when a value is present.
              If Term6InvoiceLineID_ActivityRate Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select


    End Get
  End Property

#End Region

#End Region

  ' <LanguageName="Term6InvoiceLineID_PupilID">
#Region "Term6InvoiceLineID_PupilID Property"

  ''' <summary>Holds the value for the Term6InvoiceLineID_PupilID property
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "PupilID")>
  Public ReadOnly Property Term6InvoiceLineID_PupilID As Guid?
    Get
      ' In design mode a fixed value is returned and the invoice line lookup is never touched.
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Nothing when there is no linked invoice line.
      Return Term6InvoiceLineID_DLInvoiceLineLK?.PupilID
    End Get
  End Property

  ''' <summary>Holds the Display Label for the Term6InvoiceLineID_PupilID property
  ''' </summary>
  Public ReadOnly Property Term6InvoiceLineID_PupilID_Label() As String
    Get
      Dim RetStr As String = ""
      ' Label rule used by every _Label property in this class. A user-code label wins.
      ' Otherwise the language string is looked up by the column key, with the English text as
      ' the default.
      If UserGetLabelDsc("Term6InvoiceLineID_PupilID", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      End If
      Return RetStr
    End Get
  End Property

#Region "Term6InvoiceLineID_PupilID Visible/ReadOnly"

  ''' <summary>Returns the visibility of the Term6InvoiceLineID_PupilID Property</summary>
  Public ReadOnly Property Term6InvoiceLineID_PupilID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term6InvoiceLineID_PupilID")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' The PupilID is nullable, so an empty value here means either no invoice line or
              ' no pupil on it.
              If Term6InvoiceLineID_PupilID Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select


    End Get
  End Property

#End Region

#End Region

  ' <LanguageName="Term6InvoiceLineID_PaidValue">
#Region "Term6InvoiceLineID_PaidValue Property"

  ''' <summary>Holds the value for the Term6InvoiceLineID_PaidValue property
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "PaidValue")>
  Public ReadOnly Property Term6InvoiceLineID_PaidValue As Decimal
    Get
      If Bootstrapper.IsDesignMode Then Return System.Decimal.One
      ' With no invoice line, ?. gives a Nothing Decimal?, and that converts to 0 for this
      ' Decimal property. A missing line and a paid value of zero therefore look the same.
      Return Term6InvoiceLineID_DLInvoiceLineLK?.PaidValue
    End Get
  End Property

  ''' <summary>Holds the formatted value for the Term6InvoiceLineID_PaidValue property
  ''' </summary>
  Public ReadOnly Property Term6InvoiceLineID_PaidValue_Formatted As String
    Get
      Dim RetStr As String = ""
      ' A user-code formatted value wins. The currency format applies only when user code gives
      ' none.
      If UserGetFormattedValue("Term6InvoiceLineID_PaidValue", RetStr) = False Then
        ' {0:c} uses the current culture's currency format. For example, 12.5 under en-US gives
        ' "$12.50". A missing invoice line formats as a zero amount.
        RetStr = String.Format("{0:c}", Term6InvoiceLineID_PaidValue)
      End If
      Return RetStr
    End Get
  End Property

  ''' <summary>Holds the Display Label for the Term6InvoiceLineID_PaidValue property
  ''' </summary>
  Public ReadOnly Property Term6InvoiceLineID_PaidValue_Label() As String
    Get
      Dim RetStr As String = ""
      If UserGetLabelDsc("Term6InvoiceLineID_PaidValue", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
      End If
      Return RetStr
    End Get
  End Property

#Region "Term6InvoiceLineID_PaidValue Visible/ReadOnly"

  ''' <summary>Returns the visibility of the Term6InvoiceLineID_PaidValue Property</summary>
  Public ReadOnly Property Term6InvoiceLineID_PaidValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term6InvoiceLineID_PaidValue")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' A zero test hides both a missing invoice line and a line that has a real paid
              ' value of 0.
              If Term6InvoiceLineID_PaidValue = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select


    End Get
  End Property

#End Region

#End Region

  ' <LanguageName="Term6InvoiceLineID_Reference">
#Region "Term6InvoiceLineID_Reference Property"

  ''' <summary>Holds the value for the Term6InvoiceLineID_Reference property
  ''' </summary>
  <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
  Public ReadOnly Property Term6InvoiceLineID_Reference As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Reference Value)"
      Return Term6InvoiceLineID_DLInvoiceLineLK?.Reference
    End Get
  End Property

  ''' <summary>Holds the Display Label for the Term6InvoiceLineID_Reference property
  ''' </summary>
  Public ReadOnly Property Term6InvoiceLineID_Reference_Label() As String
    Get
      Dim RetStr As String = ""
      If UserGetLabelDsc("Term6InvoiceLineID_Reference", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("Reference", "Reference")
      End If
      Return RetStr
    End Get
  End Property

#Region "Term6InvoiceLineID_Reference Visible/ReadOnly"

  ''' <summary>Returns the visibility of the Term6InvoiceLineID_Reference Property</summary>
  Public ReadOnly Property Term6InvoiceLineID_Reference_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Reference")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' In VB, = "" is also True for Nothing. A missing invoice line and a blank
              ' reference are both hidden in read-only view.
              If Term6InvoiceLineID_Reference = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select


    End Get
  End Property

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
          TransferedFrom_HireLK_Loader()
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

  ''' <summary>
  ''' The column this property reads in tblHire. Like every TransferedFrom_* value, it comes from
  ''' the cached hire lookup and not from this record.
  ''' </summary>
  <VSEditor("tblHire", "ApplicationDateTime")>
  Public ReadOnly Property TransferedFrom_ApplicationDateTime As DateTime
    Get
      ' The designer gets a fixed date and the hire lookup is never loaded.
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      ' ApplicationDateTime is not nullable here. With no linked hire, Nothing converts to
      ' DateTime.MinValue, and the visibility check below tests for that value.
      Return TransferedFrom_HireLK?.ApplicationDateTime
    End Get
  End Property

  ''' <summary>Holds the formatted value for the TransferedFrom_ApplicationDateTime property
  ''' </summary>
  Public ReadOnly Property TransferedFrom_ApplicationDateTime_Formatted As String
    Get
      Dim RetStr As String = ""
      If UserGetFormattedValue("TransferedFrom_ApplicationDateTime", RetStr) = False Then
        ' There is no Nothing check because the value is never Nothing. With no linked hire this
        ' formats DateTime.MinValue and produces 01-Jan-01.
        RetStr = String.Format(
        Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",
        TransferedFrom_ApplicationDateTime)
      End If
      Return RetStr
    End Get
  End Property


  Public ReadOnly Property TransferedFrom_ApplicationDateTime_Label() As String
    Get
      Dim RetStr As String = ""
      If UserGetLabelDsc("TransferedFrom_ApplicationDateTime", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
      End If
      Return RetStr
    End Get
  End Property

#Region "TransferedFrom_ApplicationDateTime Visible/ReadOnly"

  ''' <summary>Returns the visibility of the TransferedFrom_ApplicationDateTime Property</summary>
  Public ReadOnly Property TransferedFrom_ApplicationDateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_ApplicationDateTime")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' DateTime.MinValue marks the no-hire case. Any real date, including a very early
              ' one, keeps the field visible.
              If TransferedFrom_ApplicationDateTime = DateTime.MinValue Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select
    End Get


  End Property

#End Region

#End Region


  ' <LanguageName="TransferedFrom_OfferDate">
#Region "TransferedFrom_OfferDate Property"

  <VSEditor("tblHire", "OfferDate")>
  Public ReadOnly Property TransferedFrom_OfferDate As DateTime?
    Get
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      Return TransferedFrom_HireLK?.OfferDate
    End Get
  End Property

  ''' <summary>Holds the formatted value for the TransferedFrom_OfferDate property
  ''' </summary>
  Public ReadOnly Property TransferedFrom_OfferDate_Formatted As String
    Get
      Dim RetStr As String = ""
      If UserGetFormattedValue("TransferedFrom_OfferDate", RetStr) = False Then
        ' Without this check an empty offer date would go to String.Format. This way the result
        ' stays an empty string, as it does for the other nullable dates.
        If TransferedFrom_OfferDate IsNot Nothing Then
          ' Day, abbreviated month name and two-digit year, using the UI culture. The month name
          ' therefore follows the user's language.
          RetStr = String.Format(
          Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",
          TransferedFrom_OfferDate)
        End If

      End If
      Return RetStr
    End Get
  End Property


  Public ReadOnly Property TransferedFrom_OfferDate_Label() As String
    Get
      Dim RetStr As String = ""
      If UserGetLabelDsc("TransferedFrom_OfferDate", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
      End If
      Return RetStr
    End Get
  End Property

#Region "TransferedFrom_OfferDate Visible/ReadOnly"

  ''' <summary>Returns the visibility of the TransferedFrom_OfferDate Property</summary>
  Public ReadOnly Property TransferedFrom_OfferDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_OfferDate")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' Nothing covers both no linked hire and a hire with no offer date.
              If TransferedFrom_OfferDate Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select


    End Get
  End Property

#End Region

#End Region


  ' <LanguageName="TransferedFrom_AcceptedDate">
#Region "TransferedFrom_AcceptedDate Property"

  <VSEditor("tblHire", "AcceptedDate")>
  Public ReadOnly Property TransferedFrom_AcceptedDate As DateTime?
    Get
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      Return TransferedFrom_HireLK?.AcceptedDate
    End Get
  End Property

  ''' <summary>Holds the formatted value for the TransferedFrom_AcceptedDate property
  ''' </summary>
  Public ReadOnly Property TransferedFrom_AcceptedDate_Formatted As String
    Get
      Dim RetStr As String = ""
      If UserGetFormattedValue("TransferedFrom_AcceptedDate", RetStr) = False Then
        ' Same rule as the offer date: no date gives an empty string, not a formatted minimum
        ' date.
        If TransferedFrom_AcceptedDate IsNot Nothing Then
          RetStr = String.Format(
          Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",
          TransferedFrom_AcceptedDate)
        End If

      End If
      Return RetStr
    End Get
  End Property


  Public ReadOnly Property TransferedFrom_AcceptedDate_Label() As String
    Get
      Dim RetStr As String = ""
      If UserGetLabelDsc("TransferedFrom_AcceptedDate", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
      End If
      Return RetStr
    End Get
  End Property

#Region "TransferedFrom_AcceptedDate Visible/ReadOnly"

  ''' <summary>Returns the visibility of the TransferedFrom_AcceptedDate Property</summary>
  Public ReadOnly Property TransferedFrom_AcceptedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_AcceptedDate")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' Nothing covers both no linked hire and a hire with no accepted date.
              If TransferedFrom_AcceptedDate Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select


    End Get
  End Property

#End Region

#End Region


  ' <LanguageName="TransferedFrom_FinishDate">
#Region "TransferedFrom_FinishDate Property"

  <VSEditor("tblHire", "FinishDate")>
  Public ReadOnly Property TransferedFrom_FinishDate As DateTime?
    Get
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      Return TransferedFrom_HireLK?.FinishDate
    End Get
  End Property

  ''' <summary>Holds the formatted value for the TransferedFrom_FinishDate property
  ''' </summary>
  Public ReadOnly Property TransferedFrom_FinishDate_Formatted As String
    Get
      Dim RetStr As String = ""
      If UserGetFormattedValue("TransferedFrom_FinishDate", RetStr) = False Then
        ' No finish date gives an empty string.
        If TransferedFrom_FinishDate IsNot Nothing Then
          RetStr = String.Format(
          Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",
          TransferedFrom_FinishDate)
        End If

      End If
      Return RetStr
    End Get
  End Property


  Public ReadOnly Property TransferedFrom_FinishDate_Label() As String
    Get
      Dim RetStr As String = ""
      If UserGetLabelDsc("TransferedFrom_FinishDate", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
      End If
      Return RetStr
    End Get
  End Property

#Region "TransferedFrom_FinishDate Visible/ReadOnly"

  ''' <summary>Returns the visibility of the TransferedFrom_FinishDate Property</summary>
  Public ReadOnly Property TransferedFrom_FinishDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_FinishDate")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' Nothing covers both no linked hire and a hire with no finish date.
              If TransferedFrom_FinishDate Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select


    End Get
  End Property

#End Region

#End Region

  ' <LanguageName="TransferedFrom_StartDate">
#Region "TransferedFrom_StartDate Property"

  <VSEditor("tblHire", "StartDate")>
  Public ReadOnly Property TransferedFrom_StartDate As DateTime?
    Get
      If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
      Return TransferedFrom_HireLK?.StartDate
    End Get
  End Property

  ''' <summary>Holds the formatted value for the TransferedFrom_StartDate property
  ''' </summary>
  Public ReadOnly Property TransferedFrom_StartDate_Formatted As String
    Get
      Dim RetStr As String = ""
      If UserGetFormattedValue("TransferedFrom_StartDate", RetStr) = False Then
        ' No start date gives an empty string.
        If TransferedFrom_StartDate IsNot Nothing Then
          RetStr = String.Format(
          Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",
          TransferedFrom_StartDate)
        End If

      End If
      Return RetStr
    End Get
  End Property


  Public ReadOnly Property TransferedFrom_StartDate_Label() As String
    Get
      Dim RetStr As String = ""
      If UserGetLabelDsc("TransferedFrom_StartDate", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
      End If
      Return RetStr
    End Get
  End Property

#Region "TransferedFrom_StartDate Visible/ReadOnly"

  ''' <summary>Returns the visibility of the TransferedFrom_StartDate Property</summary>
  Public ReadOnly Property TransferedFrom_StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_StartDate")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' Nothing covers both no linked hire and a hire with no start date.
              If TransferedFrom_StartDate Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select


    End Get
  End Property

#End Region

#End Region

  ' <LanguageName="TransferedFrom_ServiceType">
#Region "TransferedFrom_ServiceType Property"

  <VSEditor("tblHire", "ServiceType")>
  Public ReadOnly Property TransferedFrom_ServiceType As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' ServiceType is a non-nullable Guid. With no linked hire, Nothing converts to Guid.Empty.
      Return TransferedFrom_HireLK?.ServiceType
    End Get
  End Property


  Public ReadOnly Property TransferedFrom_ServiceType_Label() As String
    Get
      Dim RetStr As String = ""
      If UserGetLabelDsc("TransferedFrom_ServiceType", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If
      Return RetStr
    End Get
  End Property

#Region "TransferedFrom_ServiceType Visible/ReadOnly"

  ''' <summary>Returns the visibility of the TransferedFrom_ServiceType Property</summary>
  Public ReadOnly Property TransferedFrom_ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_ServiceType")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        ' ServiceType has no empty test in read-only view, so Context_Sensitive always shows it.
        ' That includes the Guid.Empty value returned when no hire is linked.
        Case CheckVisibilityEnum.Context_Sensitive : Select Case ViewMode
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region


  ' <LanguageName="TransferedFrom_Notes">
#Region "TransferedFrom_Notes Property"

  <VSEditor("tblHire", "Notes", MaxLength:=1000)>
  Public ReadOnly Property TransferedFrom_Notes As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
      Return TransferedFrom_HireLK?.Notes
    End Get
  End Property


  Public ReadOnly Property TransferedFrom_Notes_Label() As String
    Get
      Dim RetStr As String = ""
      If UserGetLabelDsc("TransferedFrom_Notes", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("Notes", "Notes")
      End If
      Return RetStr
    End Get
  End Property

#Region "TransferedFrom_Notes Visible/ReadOnly"

  ''' <summary>Returns the visibility of the TransferedFrom_Notes Property</summary>
  Public ReadOnly Property TransferedFrom_Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_Notes")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' In VB, = "" is also True for Nothing. A missing hire and blank notes are both
              ' hidden in read-only view.
              If TransferedFrom_Notes = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select


    End Get
  End Property

#End Region

#End Region


  ' <LanguageName="TransferedFrom_AdditionalInformationForm">
#Region "TransferedFrom_AdditionalInformationForm Property"

  <VSEditor("tblHire", "AdditionalInformationForm")>
  Public ReadOnly Property TransferedFrom_AdditionalInformationForm As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Nothing when no hire is linked, and also when the hire has no form.
      Return TransferedFrom_HireLK?.AdditionalInformationForm
    End Get
  End Property


  Public ReadOnly Property TransferedFrom_AdditionalInformationForm_Label() As String
    Get
      Dim RetStr As String = ""
      If UserGetLabelDsc("TransferedFrom_AdditionalInformationForm", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
      End If
      Return RetStr
    End Get
  End Property

#Region "TransferedFrom_AdditionalInformationForm Visible/ReadOnly"

  ''' <summary>Returns the visibility of the TransferedFrom_AdditionalInformationForm Property</summary>
  Public ReadOnly Property TransferedFrom_AdditionalInformationForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_AdditionalInformationForm")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' Nothing covers both no linked hire and a hire with no form.
              If TransferedFrom_AdditionalInformationForm Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select


    End Get
  End Property

#End Region

#End Region


  ' <LanguageName="TransferedFrom_AdditionalInformationXML">
#Region "TransferedFrom_AdditionalInformationXML Property"

  <VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)>
  Public ReadOnly Property TransferedFrom_AdditionalInformationXML As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(AdditionalInformationXML Value)"
      Return TransferedFrom_HireLK?.AdditionalInformationXML
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_AdditionalInformationXML_Formatted As String
    Get
      Dim RetStr As String = ""
      If UserGetFormattedValue("TransferedFrom_AdditionalInformationXML", RetStr) = False Then
        ' A user-code formatted value wins. Otherwise the core XML formatter gets the raw value,
        ' which is Nothing when no hire is linked.
        RetStr = Core.CoreFunctions.FormatXMLContent(TransferedFrom_AdditionalInformationXML)
      End If
      Return RetStr
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_AdditionalInformationXML_Label() As String
    Get
      Dim RetStr As String = ""
      If UserGetLabelDsc("TransferedFrom_AdditionalInformationXML", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
      End If
      Return RetStr
    End Get
  End Property

#Region "TransferedFrom_AdditionalInformationXML Visible/ReadOnly"

  ''' <summary>Returns the visibility of the TransferedFrom_AdditionalInformationXML Property</summary>
  Public ReadOnly Property TransferedFrom_AdditionalInformationXML_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_AdditionalInformationXML")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' In VB, = "" is also True for Nothing. An empty or missing XML value is hidden in
              ' read-only view.
              If TransferedFrom_AdditionalInformationXML = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select


    End Get
  End Property

#End Region

#End Region


  ' <LanguageName="TransferedFrom_ResourceGroup">
#Region "TransferedFrom_ResourceGroup Property"

  <VSEditor("tblHire", "ResourceGroup")>
  Public ReadOnly Property TransferedFrom_ResourceGroup As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Nothing when no hire is linked, and also when the hire has no resource group.
      Return TransferedFrom_HireLK?.ResourceGroup
    End Get
  End Property

  Public ReadOnly Property TransferedFrom_ResourceGroup_Label() As String
    Get
      Dim RetStr As String = ""
      If UserGetLabelDsc("TransferedFrom_ResourceGroup", RetStr) = False Then
        RetStr = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
      End If
      Return RetStr
    End Get
  End Property

#Region "TransferedFrom_ResourceGroup Visible/ReadOnly"

  ''' <summary>Returns the visibility of the TransferedFrom_ResourceGroup Property</summary>
  Public ReadOnly Property TransferedFrom_ResourceGroup_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom_ResourceGroup")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Context_Sensitive
          Select Case ViewMode
            Case ViewModeEnum.ReadOnlyView
              ' Nothing covers both no linked hire and a hire with no resource group.
              If TransferedFrom_ResourceGroup Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          ' Hide it
          Return False
      End Select


    End Get
  End Property

#End Region

#End Region

End Class
