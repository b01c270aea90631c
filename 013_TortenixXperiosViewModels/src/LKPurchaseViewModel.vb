' Presents one purchase lookup record for display as a flat set of read-only properties.
' EnsureItemLoadedAsync fetches the record through PurchaseProxy and stores it through the typed
' LKPurchaseModel property, which holds it in the base class's LKBaseModel. Every field getter
' reads the record back through that property. Each _Formatted and _Visible getter calls its
' field's value getter, so it inherits that getter's placeholder for design mode or no model. The
' base-class lookups UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility are all
' keyed by the field ID string. Design mode is tested before the model, so placeholders are
' returned in design mode even when a model is loaded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Read-only view over an LKPurchaseModel for lookup lists. Each field has a value getter plus a
''' _Label and a _Visible property, and some fields also have a _Formatted one. User settings
''' override the label, the format and the visibility. Otherwise, labels come from the language
''' table, formats are fixed, and unset values are hidden. With no model loaded, every value getter
''' returns a placeholder instead of throwing.
''' </summary>
Public Class LKPurchaseViewModel
    Inherits LKBaseViewModel
    Implements ILKPurchaseViewModel

#Region "Properties and Variables"

    ''' <summary>
    ''' Returns the 'LKPurchaseModel' as [LKPurchaseModel]
    ''' </summary>
    Public Property LKPurchaseModel As LKPurchaseModel Implements ILKPurchaseViewModel.LKPurchaseModel
        Get
            ' CType throws InvalidCastException if LKBaseModel holds some other model type. A
            ' Nothing base model comes back as Nothing, which every getter below treats as not
            ' loaded.
            Return CType(Me.LKBaseModel, LKPurchaseModel)
        End Get
        Set(value As LKPurchaseModel)
            ' Setting this to Nothing returns every getter to its placeholder value on the next
            ' read.
            LKBaseModel = value
            ' Only the LKPurchaseModel name is raised here. None of the field properties such as
            ' Notes, Status or the _Visible getters is named in this setter's notification.
            RaisePropertyChanged(NameOf(LKPurchaseModel))
        End Set
    End Property

#End Region

#Region "Setup/Clear/Load"


#Region "Data Loading"

    ''' <summary>
    ''' Reads through the typed LKPurchaseModel property. If the base model holds another model
    ''' type, the Is Nothing test itself throws InvalidCastException instead of reaching the
    ''' placeholder.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or before a model is loaded, a fixed placeholder ID is returned
            ' instead of failing on the missing model.
            If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return Me.LKPurchaseModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Ensures the data is loaded into the context
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' An already assigned model is kept as is, even when its ID differs from the argument. No
        ' server call is made, and a new ServerReplyContext is returned as success.
        If Me.LKPurchaseModel IsNot Nothing Then
            Return New ServerReplyContext
        End If

        ' On failure the reply is converted and returned, and the model stays Nothing, so every
        ' getter keeps returning its placeholder value.
        Dim Response = Await New Tortenix.Xperios.DataProxy.PurchaseProxy().PurchaseLookupItemAsync(ID)
        ' Only a reply whose Success is False returns early, carrying its converted context back
        ' to the caller. On success, the reply's own context is not passed on, and a fresh one is
        ' built below instead.
        If Response.Success = False Then
            Return Response.ToServerReplyContext
        End If

        ' Assigning through the property stores the model in LKBaseModel and raises
        ' PropertyChanged for LKPurchaseModel by name.
        Me.LKPurchaseModel = Response.Model
        ' The caller gets an empty ServerReplyContext both when a model was already assigned and
        ' after a fresh load. The result therefore cannot show whether a server call was made.
        Return New ServerReplyContext
    End Function

#End Region


#End Region

#Region "Methods"

#End Region

#Region "Display Properties"
Public ReadOnly Property PurchaseID_Label As String
Get
  ' fieldID keys only the user lookup. The language key on the fallback line is a separate literal
  ' with the same text, so both must change together for user and language entries to keep
  ' describing the same field.
  Dim fieldID As String = "PurchaseID"
  ' If UserGetLabelDsc reports success, whatever text it left in labelString is returned as is,
  ' with no check for an empty label.
  Dim labelString As String = ""
  ' UserGetLabelDsc fills labelString by reference when a user label exists. Otherwise the
  ' language table is looked up by field ID, with the English text as the fallback. Every _Label
  ' property follows this pattern.
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("PurchaseID", "Purchase ID")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property PurchaseID_Visible As Boolean
  Get
      ' A user rule can force Hide or Show. Notspecified falls back to the default rule, which
      ' here always shows. Any other enum value matches no Case, so the getter ends without a
      ' Return and gives False, the Boolean default. The same holds for every _Visible property
      ' below.
      Select Case UserCodeCheckVisibility("PurchaseID")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        ' No emptiness test applies to PurchaseID, so Notspecified shows it just as a Show rule
        ' would.
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
  End Get
End Property
Public ReadOnly Property ApplicationDateTime As DateTime Implements ILKPurchaseViewModel.ApplicationDateTime
  Get
    ' In design mode, or with no model, a sample date is returned. The string is converted to
    ' DateTime implicitly, so how it is parsed follows the current culture.
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "01-Jan-2000"
    ' The model's DateTime is passed through unchanged, including DateTime.MinValue, which
    ' ApplicationDateTime_Visible treats as unset.
    Return LKPurchaseModel.ApplicationDateTime
  End Get
End Property
''' <summary>
''' Formats whatever ApplicationDateTime returns. In design mode or before a load, this formats the
''' placeholder date rather than giving an empty string, unlike the nullable date fields when their
''' value is Nothing.
''' </summary>
Public ReadOnly Property ApplicationDateTime_Formatted As String
  Get
      ' The same field ID string keys the formatted-value, label and visibility lookups for this
      ' field, so all three user overrides are found under one name.
      Dim fieldID As String = "ApplicationDateTime"
      Dim formattedString As String = ""
      ' A user-supplied formatted value, when found, takes precedence over the built-in pattern.
      If Not UserGetFormattedValue(fieldID, formattedString) Then
          ' Falls back to a day-month-year pattern in the UI culture. For example, 1 Jan 2000
          ' becomes "01-Jan-00" under an English culture.
          formattedString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
      End If
      Return formattedString
  End Get
End Property
Public ReadOnly Property ApplicationDateTime_Label As String
Get
  Dim fieldID As String = "ApplicationDateTime"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
  End If
  Return labelString
End Get
End Property
''' <summary>
''' A Hide or Show rule decides without reading the date at all. Only the Notspecified branch calls
''' the value getter.
''' </summary>
Public ReadOnly Property ApplicationDateTime_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("ApplicationDateTime")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' Comparing a DateTime with Nothing tests for DateTime.MinValue, so only that value
          ' counts as unset and hides the field.
          If ApplicationDateTime = Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          ' Any other date, including the design placeholder, reaches this line and shows the
          ' field.
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property OfferDate As Date? Implements ILKPurchaseViewModel.OfferDate
  Get
    ' The placeholder is a value, not Nothing. OfferDate_Visible is therefore True in design mode
    ' and before a load, unless a user rule hides it.
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "01-Jan-2000"
    If Not LKPurchaseModel Is Nothing Then
      ' A set OfferDate is passed through. An unset one falls to Return Nothing, which
      ' OfferDate_Visible reads as hidden and OfferDate_Formatted as an empty string.
      If LKPurchaseModel.OfferDate IsNot Nothing Then Return LKPurchaseModel.OfferDate
    End If
    Return Nothing
  End Get
End Property
''' <summary>
''' OfferDate is read twice here, once for HasValue and once for the format. Each read repeats the
''' design-mode and model checks in the value getter.
''' </summary>
Public ReadOnly Property OfferDate_Formatted As String
  Get
      Dim fieldID As String = "OfferDate"
      Dim formattedString As String = ""
      ' UserGetFormattedValue is asked before OfferDate is checked, so its result is used whether
      ' or not a date is set.
      If Not UserGetFormattedValue(fieldID, formattedString) Then
          ' A missing date gives an empty string, not a formatted default.
          If OfferDate.HasValue Then formattedString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OfferDate)
      End If
      Return formattedString
  End Get
End Property
Public ReadOnly Property OfferDate_Label As String
Get
  Dim fieldID As String = "OfferDate"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property OfferDate_Visible As Boolean
  Get
      ' Is Nothing tests the nullable Date for a missing value. Unlike ApplicationDateTime, a
      ' stored DateTime.MinValue counts as set here and shows the field.
      Select Case UserCodeCheckVisibility("OfferDate")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If OfferDate Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
''' <summary>
''' Follows the same three steps as OfferDate: the placeholder in design mode or before a load, the
''' model's date when set, and otherwise Nothing.
''' </summary>
Public ReadOnly Property FinishDate As Date? Implements ILKPurchaseViewModel.FinishDate
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "01-Jan-2000"
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.FinishDate IsNot Nothing Then Return LKPurchaseModel.FinishDate
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property FinishDate_Formatted As String
  Get
      Dim fieldID As String = "FinishDate"
      Dim formattedString As String = ""
      If Not UserGetFormattedValue(fieldID, formattedString) Then
          ' The two-digit year pattern drops the century, so two dates exactly a hundred years
          ' apart give the same text.
          If FinishDate.HasValue Then formattedString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
      End If
      Return formattedString
  End Get
End Property
Public ReadOnly Property FinishDate_Label As String
Get
  Dim fieldID As String = "FinishDate"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property FinishDate_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("FinishDate")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' A user Show rule still displays the field when FinishDate is Nothing.
          ' FinishDate_Formatted then gives an empty string unless a user format exists.
          If FinishDate Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
''' <summary>
''' StartDate and FinishDate are read independently, and no getter here compares one with the other.
''' </summary>
Public ReadOnly Property StartDate As Date? Implements ILKPurchaseViewModel.StartDate
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "01-Jan-2000"
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.StartDate IsNot Nothing Then Return LKPurchaseModel.StartDate
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property StartDate_Formatted As String
  Get
      Dim fieldID As String = "StartDate"
      Dim formattedString As String = ""
      If Not UserGetFormattedValue(fieldID, formattedString) Then
          ' The date is formatted with CurrentUICulture, so the month abbreviation follows the UI
          ' language rather than the CurrentCulture that Discount_Formatted uses for currency.
          If StartDate.HasValue Then formattedString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
      End If
      Return formattedString
  End Get
End Property
Public ReadOnly Property StartDate_Label As String
Get
  Dim fieldID As String = "StartDate"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property StartDate_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("StartDate")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If StartDate Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property ServiceType As Guid Implements ILKPurchaseViewModel.ServiceType
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    Return LKPurchaseModel.ServiceType
  End Get
End Property
Public ReadOnly Property ServiceType_Label As String
Get
  Dim fieldID As String = "ServiceType"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property ServiceType_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("ServiceType")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        ' A non-nullable Guid has no unset check, so ServiceType is shown whenever no user rule
        ' hides it.
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
  End Get
End Property
Public ReadOnly Property Notes As String Implements ILKPurchaseViewModel.Notes
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "(Notes Value)"
    ' Notes is passed through without trimming. A value of only spaces is therefore not equal to
    ' "" and still shows the field.
    Return LKPurchaseModel.Notes
  End Get
End Property
Public ReadOnly Property Notes_Label As String
Get
  Dim fieldID As String = "Notes"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Notes", "Notes")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Notes_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Notes")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' In Visual Basic a Nothing string equals "", so both null and empty notes hide the
          ' field. Before a load the placeholder text is not empty, so the field shows.
          If Notes = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property AdditionalInformationForm As Guid? Implements ILKPurchaseViewModel.AdditionalInformationForm
  Get
    ' The placeholder is a Guid value, not Nothing. AdditionalInformationForm_Visible therefore
    ' reports True in design mode and before a load, as do the other nullable Guid fields below.
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.AdditionalInformationForm IsNot Nothing Then Return LKPurchaseModel.AdditionalInformationForm
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property AdditionalInformationForm_Label As String
Get
  Dim fieldID As String = "AdditionalInformationForm"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If AdditionalInformationForm Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property AdditionalInformationXML As String Implements ILKPurchaseViewModel.AdditionalInformationXML
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "(AdditionalInformationXML Value)"
    ' The raw XML text is passed through unparsed. Only AdditionalInformationXML_Formatted runs it
    ' through CoreFunctions.FormatXMLContent.
    Return LKPurchaseModel.AdditionalInformationXML
  End Get
End Property
Public ReadOnly Property AdditionalInformationXML_Formatted As String
  Get
      Dim fieldID As String = "AdditionalInformationXML"
      Dim formattedString As String = ""
      ' When a user-formatted value is found, FormatXMLContent is not called at all.
      If Not UserGetFormattedValue(fieldID, formattedString) Then
          ' FormatXMLContent receives the raw text, which can be Nothing from the model or the
          ' placeholder text before a load.
          formattedString = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
      End If
      Return formattedString
  End Get
End Property
Public ReadOnly Property AdditionalInformationXML_Label As String
Get
  Dim fieldID As String = "AdditionalInformationXML"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("AdditionalInformationXML")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' Visibility tests the raw text, not the output of FormatXMLContent, so the two can
          ' disagree about whether there is anything to show.
          If AdditionalInformationXML = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
''' <summary>
''' ResourceGroup is a non-nullable Guid, unlike ResourceType below. ResourceGroup_Visible therefore
''' has no unset branch, while ResourceType_Visible does.
''' </summary>
Public ReadOnly Property ResourceGroup As Guid Implements ILKPurchaseViewModel.ResourceGroup
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    Return LKPurchaseModel.ResourceGroup
  End Get
End Property
Public ReadOnly Property ResourceGroup_Label As String
Get
  Dim fieldID As String = "ResourceGroup"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property ResourceGroup_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("ResourceGroup")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
  End Get
End Property
Public ReadOnly Property ResourceType As Guid? Implements ILKPurchaseViewModel.ResourceType
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.ResourceType IsNot Nothing Then Return LKPurchaseModel.ResourceType
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property ResourceType_Label As String
Get
  Dim fieldID As String = "ResourceType"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property ResourceType_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("ResourceType")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If ResourceType Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property Quantity As Integer Implements ILKPurchaseViewModel.Quantity
  Get
    ' The placeholder quantity of 1 keeps Quantity_Visible True before a load.
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return 1
    ' Any Integer from the model is passed through, so a negative quantity reaches
    ' Quantity_Visible, which hides only zero.
    Return LKPurchaseModel.Quantity
  End Get
End Property
Public ReadOnly Property Quantity_Label As String
Get
  Dim fieldID As String = "Quantity"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Quantity_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Quantity")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' Quantity = Nothing compares with 0, so a zero quantity is hidden the same way an unset
          ' one would be.
          If Quantity = Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          ' For example, a Quantity of -2 reaches this line and shows, while 0 returns False
          ' above.
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property Booker As Guid? Implements ILKPurchaseViewModel.Booker
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.Booker IsNot Nothing Then Return LKPurchaseModel.Booker
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property Booker_Label As String
Get
  Dim fieldID As String = "Booker"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Booker", "Booker")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Booker_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Booker")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If Booker Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
''' <summary>
''' Debtor is a Guid, while DebtorFirstName, DebtorLastName and DebtorContactName are separate text
''' values read from the same model.
''' </summary>
Public ReadOnly Property Debtor As Guid? Implements ILKPurchaseViewModel.Debtor
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.Debtor IsNot Nothing Then Return LKPurchaseModel.Debtor
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property Debtor_Label As String
Get
  Dim fieldID As String = "Debtor"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Debtor_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Debtor")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' Each debtor field is tested on its own, so Debtor_Visible can be False while
          ' DebtorFirstName_Visible is True for the same record.
          If Debtor Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property ActivityRate As Guid? Implements ILKPurchaseViewModel.ActivityRate
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.ActivityRate IsNot Nothing Then Return LKPurchaseModel.ActivityRate
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property ActivityRate_Label As String
Get
  Dim fieldID As String = "ActivityRate"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property ActivityRate_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("ActivityRate")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If ActivityRate Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property DiscountDsc As String Implements ILKPurchaseViewModel.DiscountDsc
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "(DiscountDsc Value)"
    Return LKPurchaseModel.DiscountDsc
  End Get
End Property
Public ReadOnly Property DiscountDsc_Label As String
Get
  Dim fieldID As String = "DiscountDsc"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    ' The default text matches Discount_Label, so both fields read "Discount" unless the language
    ' table or a user label tells them apart.
    labelString = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property DiscountDsc_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("DiscountDsc")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' DiscountDsc and Discount are tested separately. The description can show while a zero
          ' Discount hides the amount, or the reverse.
          If DiscountDsc = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property Discount As Decimal Implements ILKPurchaseViewModel.Discount
  Get
    ' The placeholder discount of 1 keeps Discount_Visible True and shows as one unit of currency
    ' before a load.
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return 1
    ' The Decimal is passed through without rounding. Only the displayed text from
    ' Discount_Formatted is rounded, to the currency digits of the current culture.
    Return LKPurchaseModel.Discount
  End Get
End Property
''' <summary>
''' Unlike the nullable date fields, the built-in format has no missing-value branch. A zero
''' discount formats as the culture's zero currency text, for example "£0.00" under en-GB.
''' </summary>
Public ReadOnly Property Discount_Formatted As String
  Get
      Dim fieldID As String = "Discount"
      Dim formattedString As String = ""
      If Not UserGetFormattedValue(fieldID, formattedString) Then
          ' The :c format uses CurrentCulture, not the CurrentUICulture used for the dates. For
          ' example, 12.5 shows as "£12.50" under en-GB. This early Return skips the shared Return
          ' below.
          Return $"{Discount:c}"
      End If
      Return formattedString
  End Get
End Property
Public ReadOnly Property Discount_Label As String
Get
  Dim fieldID As String = "Discount"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Discount", "Discount")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Discount_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Discount")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' Discount = Nothing compares with 0D, so a zero discount is hidden unless a user rule
          ' shows it.
          If Discount = Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          ' For example, a discount of -5 reaches here and shows, and Discount_Formatted renders
          ' it with the negative currency pattern of CurrentCulture.
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property Narrative As String Implements ILKPurchaseViewModel.Narrative
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "(Narrative Value)"
    Return LKPurchaseModel.Narrative
  End Get
End Property
Public ReadOnly Property Narrative_Label As String
Get
  Dim fieldID As String = "Narrative"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Narrative_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Narrative")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If Narrative = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property Status As String Implements ILKPurchaseViewModel.Status
  Get
    ' The placeholder "A" is the one code that Status_Formatted maps to text, so design previews
    ' show "Active".
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "A"
    Return LKPurchaseModel.Status
  End Get
End Property
Public ReadOnly Property Status_Formatted As String
  Get
      Dim fieldID As String = "Status"
      Dim formattedString As String = ""
      If Not UserGetFormattedValue(fieldID, formattedString) Then
          ' Only "A" has a display text, and that text does not go through XperiosLanguage. Any
          ' other code, empty or not, formats as an empty string.
          If Status Is Nothing Then
              formattedString = "" 'Nothing Set
          Else
              ' The whole string is compared, so a code such as "A " with a trailing space falls
              ' to Case Else and formats as empty.
              Select Case Status
                  Case "A" : formattedString = "Active"
                  Case Else : formattedString = ""
              End Select
          End If
      End If
      Return formattedString
  End Get
End Property
Public ReadOnly Property Status_Label As String
Get
  Dim fieldID As String = "Status"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Status", "Status")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Status_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Status")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' An unknown non-empty code still shows the field, but with an empty Status_Formatted
          ' value.
          If Status = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property Status_Active_Visible As Boolean
  Get
      ' The result depends only on the "Status_Active" user rule and ignores the current Status,
      ' so it can be True while Status holds another code.
      Select Case UserCodeCheckVisibility("Status_Active")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
  End Get
End Property
Public ReadOnly Property Tags As String Implements ILKPurchaseViewModel.Tags
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "(Tags Value)"
    Return LKPurchaseModel.Tags
  End Get
End Property
Public ReadOnly Property Tags_Label As String
Get
  Dim fieldID As String = "Tags"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Tags", "Tags")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Tags_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Tags")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' Tags is tested as one string, so any non-empty text shows the field, however many tags
          ' it holds.
          If Tags = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property PupilID As Guid? Implements ILKPurchaseViewModel.PupilID
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.PupilID IsNot Nothing Then Return LKPurchaseModel.PupilID
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property PupilID_Label As String
Get
  Dim fieldID As String = "PupilID"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property PupilID_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("PupilID")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If PupilID Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
''' <summary>
''' AcademicYear is returned straight from the model. It is not checked against StartDate or
''' FinishDate here.
''' </summary>
Public ReadOnly Property AcademicYear As Guid? Implements ILKPurchaseViewModel.AcademicYear
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.AcademicYear IsNot Nothing Then Return LKPurchaseModel.AcademicYear
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property AcademicYear_Label As String
Get
  Dim fieldID As String = "AcademicYear"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property AcademicYear_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("AcademicYear")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If AcademicYear Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property Term1InvoiceLineID As Guid? Implements ILKPurchaseViewModel.Term1InvoiceLineID
  Get
    ' Each term slot is read on its own. An empty slot returns Nothing and hides only its own
    ' field.
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.Term1InvoiceLineID IsNot Nothing Then Return LKPurchaseModel.Term1InvoiceLineID
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property Term1InvoiceLineID_Label As String
Get
  Dim fieldID As String = "Term1InvoiceLineID"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Term1InvoiceLineID_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Term1InvoiceLineID")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If Term1InvoiceLineID Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
''' <summary>
''' Same shape as Term1InvoiceLineID. The six term slots differ only in the model property and the
''' field ID they use.
''' </summary>
Public ReadOnly Property Term2InvoiceLineID As Guid? Implements ILKPurchaseViewModel.Term2InvoiceLineID
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.Term2InvoiceLineID IsNot Nothing Then Return LKPurchaseModel.Term2InvoiceLineID
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property Term2InvoiceLineID_Label As String
Get
  Dim fieldID As String = "Term2InvoiceLineID"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Term2InvoiceLineID_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Term2InvoiceLineID")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If Term2InvoiceLineID Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property Term3InvoiceLineID As Guid? Implements ILKPurchaseViewModel.Term3InvoiceLineID
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.Term3InvoiceLineID IsNot Nothing Then Return LKPurchaseModel.Term3InvoiceLineID
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property Term3InvoiceLineID_Label As String
Get
  Dim fieldID As String = "Term3InvoiceLineID"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Term3InvoiceLineID_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If Term3InvoiceLineID Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property Term4InvoiceLineID As Guid? Implements ILKPurchaseViewModel.Term4InvoiceLineID
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.Term4InvoiceLineID IsNot Nothing Then Return LKPurchaseModel.Term4InvoiceLineID
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property Term4InvoiceLineID_Label As String
Get
  Dim fieldID As String = "Term4InvoiceLineID"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Term4InvoiceLineID_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Term4InvoiceLineID")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If Term4InvoiceLineID Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property Term5InvoiceLineID As Guid? Implements ILKPurchaseViewModel.Term5InvoiceLineID
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.Term5InvoiceLineID IsNot Nothing Then Return LKPurchaseModel.Term5InvoiceLineID
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property Term5InvoiceLineID_Label As String
Get
  Dim fieldID As String = "Term5InvoiceLineID"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Term5InvoiceLineID_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Term5InvoiceLineID")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If Term5InvoiceLineID Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
''' <summary>
''' Each term slot has its own user visibility rule under its own field ID, so a Hide rule on one
''' term leaves the other five untouched.
''' </summary>
Public ReadOnly Property Term6InvoiceLineID As Guid? Implements ILKPurchaseViewModel.Term6InvoiceLineID
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    If Not LKPurchaseModel Is Nothing Then
      If LKPurchaseModel.Term6InvoiceLineID IsNot Nothing Then Return LKPurchaseModel.Term6InvoiceLineID
    End If
    Return Nothing
  End Get
End Property
Public ReadOnly Property Term6InvoiceLineID_Label As String
Get
  Dim fieldID As String = "Term6InvoiceLineID"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property Term6InvoiceLineID_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Term6InvoiceLineID")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If Term6InvoiceLineID Is Nothing Then
            'Not Set - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
''' <summary>
''' The placeholder False is a real value, and DeliveryOffered_Visible has no unset branch, so
''' before a load the field is shown holding False.
''' </summary>
Public ReadOnly Property DeliveryOffered As Boolean Implements ILKPurchaseViewModel.DeliveryOffered
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return False
    Return LKPurchaseModel.DeliveryOffered
  End Get
End Property
Public ReadOnly Property DeliveryOffered_Label As String
Get
  Dim fieldID As String = "DeliveryOffered"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property DeliveryOffered_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("DeliveryOffered")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        ' A Boolean has no unset state here, so a False value is still shown unless a user rule
        ' hides it.
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
  End Get
End Property
''' <summary>
''' DeliveryRequired is read apart from DeliveryOffered, and no getter here ties one value to the
''' other.
''' </summary>
Public ReadOnly Property DeliveryRequired As Boolean Implements ILKPurchaseViewModel.DeliveryRequired
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return False
    Return LKPurchaseModel.DeliveryRequired
  End Get
End Property
Public ReadOnly Property DeliveryRequired_Label As String
Get
  Dim fieldID As String = "DeliveryRequired"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property DeliveryRequired_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("DeliveryRequired")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
  End Get
End Property
Public ReadOnly Property VATCode As Guid Implements ILKPurchaseViewModel.VATCode
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    Return LKPurchaseModel.VATCode
  End Get
End Property
Public ReadOnly Property VATCode_Label As String
Get
  Dim fieldID As String = "VATCode"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    ' The English fallback is the field ID itself with no added space, unlike the spaced fallbacks
    ' of the other labels.
    labelString = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property VATCode_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("VATCode")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
  End Get
End Property
Public ReadOnly Property FirstName As String Implements ILKPurchaseViewModel.FirstName
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "(FirstName Value)"
    Return LKPurchaseModel.FirstName
  End Get
End Property
Public ReadOnly Property FirstName_Label As String
Get
  Dim fieldID As String = "FirstName"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("FirstName", "First Name")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property FirstName_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("FirstName")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          ' FirstName and LastName are tested separately. A record with only a last name shows
          ' just the LastName field, and the empty FirstName field is hidden.
          If FirstName = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property LastName As String Implements ILKPurchaseViewModel.LastName
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "(LastName Value)"
    Return LKPurchaseModel.LastName
  End Get
End Property
Public ReadOnly Property LastName_Label As String
Get
  Dim fieldID As String = "LastName"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("LastName", "Last Name")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property LastName_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("LastName")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If LastName = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
''' <summary>
''' A stored False and the placeholder False look the same to a binding, and
''' BlockAllCommunication_Visible shows the field either way.
''' </summary>
Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKPurchaseViewModel.BlockAllCommunication
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return False
    Return LKPurchaseModel.BlockAllCommunication
  End Get
End Property
Public ReadOnly Property BlockAllCommunication_Label As String
Get
  Dim fieldID As String = "BlockAllCommunication"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property BlockAllCommunication_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("BlockAllCommunication")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
  End Get
End Property
Public ReadOnly Property Individual As Boolean Implements ILKPurchaseViewModel.Individual
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return False
    Return LKPurchaseModel.Individual
  End Get
End Property
Public ReadOnly Property Individual_Label As String
Get
  Dim fieldID As String = "Individual"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("Individual", "Individual")
  End If
  Return labelString
End Get
End Property
''' <summary>
''' Individual does not feed into the visibility of FirstName, LastName or the debtor name fields.
''' Each of those tests only its own text.
''' </summary>
Public ReadOnly Property Individual_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("Individual")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
  End Get
End Property
Public ReadOnly Property DebtorFirstName As String Implements ILKPurchaseViewModel.DebtorFirstName
  Get
    ' Uses the same placeholder text as FirstName, so design previews do not distinguish the two
    ' fields.
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "(FirstName Value)"
    Return LKPurchaseModel.DebtorFirstName
  End Get
End Property
Public ReadOnly Property DebtorFirstName_Label As String
Get
  Dim fieldID As String = "DebtorFirstName"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property DebtorFirstName_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("DebtorFirstName")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If DebtorFirstName = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property DebtorLastName As String Implements ILKPurchaseViewModel.DebtorLastName
  Get
    ' Uses the same placeholder text as LastName, so design previews do not distinguish the two
    ' fields.
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "(LastName Value)"
    Return LKPurchaseModel.DebtorLastName
  End Get
End Property
Public ReadOnly Property DebtorLastName_Label As String
Get
  Dim fieldID As String = "DebtorLastName"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property DebtorLastName_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("DebtorLastName")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If DebtorLastName = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
''' <summary>
''' The placeholder text is not empty, so DebtorContactName_Visible is True before a load unless a
''' user rule hides it.
''' </summary>
Public ReadOnly Property DebtorContactName As String Implements ILKPurchaseViewModel.DebtorContactName
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "(ContactName Value)"
    Return LKPurchaseModel.DebtorContactName
  End Get
End Property
Public ReadOnly Property DebtorContactName_Label As String
Get
  Dim fieldID As String = "DebtorContactName"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property DebtorContactName_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("DebtorContactName")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If DebtorContactName = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
''' <summary>
''' DebtorBlockAllCommunication is read from the model apart from BlockAllCommunication, and neither
''' getter consults the other.
''' </summary>
Public ReadOnly Property DebtorBlockAllCommunication As Boolean Implements ILKPurchaseViewModel.DebtorBlockAllCommunication
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return False
    Return LKPurchaseModel.DebtorBlockAllCommunication
  End Get
End Property
Public ReadOnly Property DebtorBlockAllCommunication_Label As String
Get
  Dim fieldID As String = "DebtorBlockAllCommunication"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property DebtorBlockAllCommunication_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("DebtorBlockAllCommunication")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
  End Get
End Property
Public ReadOnly Property ResourceGroupDsc As String Implements ILKPurchaseViewModel.ResourceGroupDsc
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "(ResourceGroupDsc Value)"
    Return LKPurchaseModel.ResourceGroupDsc
  End Get
End Property
Public ReadOnly Property ResourceGroupDsc_Label As String
Get
  Dim fieldID As String = "ResourceGroupDsc"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    ' The default text matches ResourceGroup_Label, so both fields read "Resource Group" unless
    ' the language table or a user label tells them apart.
    labelString = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("ResourceGroupDsc")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If ResourceGroupDsc = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property ServiceTypeDsc As String Implements ILKPurchaseViewModel.ServiceTypeDsc
  Get
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return "(ServiceTypeDsc Value)"
    Return LKPurchaseModel.ServiceTypeDsc
  End Get
End Property
Public ReadOnly Property ServiceTypeDsc_Label As String
Get
  Dim fieldID As String = "ServiceTypeDsc"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    ' The default text matches ServiceType_Label, so both fields read "Service Type" unless the
    ' language table or a user label tells them apart.
    labelString = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("ServiceTypeDsc")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified
          If ServiceTypeDsc = "" Then
            'Null Value - Don't Show
            Return False
          End If
          Return True
      End Select
  End Get
End Property
Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKPurchaseViewModel.ServiceTypeCategory
  Get
    ' The Byte placeholder is 1. With no empty check, this field always shows unless a user rule
    ' hides it.
    If Bootstrapper.IsDesignMode OrElse LKPurchaseModel Is Nothing Then Return 1
    ' The model's Byte is passed through with no mapping to text in this class.
    Return LKPurchaseModel.ServiceTypeCategory
  End Get
End Property
Public ReadOnly Property ServiceTypeCategory_Label As String
Get
  Dim fieldID As String = "ServiceTypeCategory"
  Dim labelString As String = ""
  If Not UserGetLabelDsc(fieldID, labelString) Then
    labelString = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
  End If
  Return labelString
End Get
End Property
Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
  Get
      Select Case UserCodeCheckVisibility("ServiceTypeCategory")
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.Notspecified : Return True
      End Select
  End Get
End Property
''' <summary>
''' GetDisplayName is called on every read, and the result is not cached here.
''' </summary>
Public Overrides ReadOnly Property DisplayName As String
  Get
    ' The display text comes from GetDisplayName, not from any single field getter in this class.
    Return GetDisplayName()
  End Get
End Property
#End Region

End Class
