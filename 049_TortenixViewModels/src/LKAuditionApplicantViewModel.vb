Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Partial Public Class LKAuditionApplicantViewModel
    Inherits LKBaseViewModel
    Implements ILKAuditionApplicantViewModel
    ''' <summary>
    ''' This is the one source all value properties read, and it can be set directly as well as
    ''' through GetItem. While it is Nothing, or in design mode, each getter returns a fixed
    ''' placeholder instead. IDs get Guid.Empty, amounts and the VAT rate get 1, dates get
    ''' 01-Jan-2000, text gets "(Name Value)", Status gets "A" and BlockAllCommunication gets False.
    ''' </summary>
    Public Property LKAuditionApplicantModel As LKAuditionApplicantModel Implements ILKAuditionApplicantViewModel.LKAuditionApplicantModel
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and a missing model both give Guid.Empty. From this value alone, an
            ' unloaded view model cannot be told apart from a record whose ID is empty.
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ID = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ID = LKAuditionApplicantModel.ID
            End If
        End Get
    End Property
    ''' <summary>
    ''' There is no value property behind this label in this class. Only the label and visibility
    ''' use the "AuditionApplicant" key.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Label As String
        Get
            ' The label starts empty so the hook receives a defined string.
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("AuditionApplicant", labelDsc) Then
                ' When the hook declines, the key goes to GetTextString with the default text as
                ' the second argument.
                labelDsc = EnsembleViewModel.GetTextString("AuditionApplicant", "Audition Applicant")
            End If
            AuditionApplicant_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("AuditionApplicant")
                ' The three listed results decide visibility. Any other CheckVisibilityEnum value
                ' falls to Case Else and hides the field, so a new member of that enum would hide
                ' every field until each Select handles it.
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' This key has no value test under WillCheck and no matching value property in
                ' this class, so it is shown unless the hook says otherwise.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Audition As Guid Implements ILKAuditionApplicantViewModel.Audition
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                Audition = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Audition = LKAuditionApplicantModel.Audition
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("Audition", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Audition", "Audition")
            End If
            Audition_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property Audition_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilID As Guid Implements ILKAuditionApplicantViewModel.PupilID
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                PupilID = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                PupilID = LKAuditionApplicantModel.PupilID
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("PupilID", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If
            PupilID_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor As Guid Implements ILKAuditionApplicantViewModel.Debtor
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                Debtor = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Debtor = LKAuditionApplicantModel.Debtor
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("Debtor", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Debtor_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Booker As Guid Implements ILKAuditionApplicantViewModel.Booker
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                Booker = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Booker = LKAuditionApplicantModel.Booker
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("Booker", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Booker", "Booker")
            End If
            Booker_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property Booker_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID As System.Nullable(Of Guid) Implements ILKAuditionApplicantViewModel.InvoiceTransID
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' In design mode, or with no model loaded, this nullable gets Guid.Empty as a real
                ' value rather than Nothing. HasValue is then True, so InvoiceTransID_Visible
                ' shows the field. Only a loaded model with no invoice transaction gives Nothing.
                InvoiceTransID = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Copying through .Value or Nothing keeps a missing model value missing. The
                ' design-time branch above is the only one here that makes up a value.
                If LKAuditionApplicantModel.InvoiceTransID.HasValue Then
                    InvoiceTransID = LKAuditionApplicantModel.InvoiceTransID.Value
                Else
                    InvoiceTransID = Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("InvoiceTransID", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            InvoiceTransID_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' Under WillCheck the field is hidden only when there is no value at all.
                ' Guid.Empty still counts as present and is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Not InvoiceTransID.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status As String Implements ILKAuditionApplicantViewModel.Status
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' The design-time code "A" formats as "Active", so the status text is populated on
                ' the design surface.
                Status = "A"
            Else
                Status = LKAuditionApplicantModel.Status
            End If
        End Get
    End Property
    Public ReadOnly Property Status_Formatted As String
        Get
            ' This is preset to "" so the property yields a blank when the hook declines and no
            ' branch below assigns.
            Status_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("Status", Status_Formatted) Then
                ' A Nothing status is caught first so it gives "" rather than reaching the Select.
                If Status Is Nothing Then
                    Status_Formatted = ""
                Else
                    ' Only A, C, G, M, R and S map to text. Any other code, including "", formats
                    ' as an empty string, so a new status code shows as a blank until it is added
                    ' here.
                    Select Case Status
                        Case "A"
                            Status_Formatted = "Active"
                        Case "C"
                            Status_Formatted = "Cancelled"
                        Case "G"
                            Status_Formatted = "Transferred to Group"
                        Case "M"
                            Status_Formatted = "Modification Requested"
                        Case "R"
                            Status_Formatted = "RequestedCancellation"
                        Case "S"
                            Status_Formatted = "Transferred to Study"
                        Case Else
                            Status_Formatted = ""
                    End Select
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Status_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("Status", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Status_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property Status_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' VB's = treats a Nothing string as equal to "", so a null Status hides the field
                ' just like an empty one. An unrecognised code is still shown here even though
                ' Status_Formatted renders it blank.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Status = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime As Date Implements ILKAuditionApplicantViewModel.ApplicationDateTime
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' ApplicationDateTime is not nullable, so a placeholder date is needed here. It is
                ' built from its parts, so the current culture's date rules do not apply.
                ApplicationDateTime = New Date(2000, 1, 1)
            Else
                ApplicationDateTime = LKAuditionApplicantModel.ApplicationDateTime
            End If
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            ApplicationDateTime_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("ApplicationDateTime", ApplicationDateTime_Formatted) Then
                ' The month abbreviation comes from CurrentUICulture. For example, the design-time
                ' date prints as 01-Jan-00 under an English UI culture. The two-digit year drops
                ' the century.
                ApplicationDateTime_Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            End If
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("ApplicationDateTime", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
            End If
            ApplicationDateTime_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' Only DateTime.MinValue hides the date, and that is what an unset non-nullable
                ' Date holds. The design-time date of 01-Jan-2000 is visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If ApplicationDateTime = System.DateTime.MinValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplicationRef As String Implements ILKAuditionApplicantViewModel.ApplicationRef
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' The placeholder text is non-empty, so ApplicationRef_Visible shows the field in
                ' design mode and while no model is loaded.
                ApplicationRef = "(ApplicationRef Value)"
            Else
                ApplicationRef = LKAuditionApplicantModel.ApplicationRef
            End If
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("ApplicationRef", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
            End If
            ApplicationRef_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' Nothing compares equal to "" in VB, so a null reference from the model hides the
                ' field as well as an empty one.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If ApplicationRef = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Fee As Decimal Implements ILKAuditionApplicantViewModel.Fee
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' Design-time amounts are 1 rather than 0, which keeps them on screen under the
                ' WillCheck zero test.
                Fee = 1
            Else
                Fee = LKAuditionApplicantModel.Fee
            End If
        End Get
    End Property
    Public ReadOnly Property Fee_Formatted As String
        Get
            Fee_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("Fee", Fee_Formatted) Then
                ' With no format provider, {0:c} uses the thread's CurrentCulture, not the
                ' CurrentUICulture used for the dates. Currency symbol and decimals can therefore
                ' follow a different culture than the date text. For example, 12.5 prints as
                ' £12.50 under en-GB, and the design-time 1 prints as £1.00.
                Fee_Formatted = String.Format("{0:c}", Fee)
            End If
        End Get
    End Property
    Public ReadOnly Property Fee_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("Fee", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Fee", "Fee")
            End If
            Fee_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property Fee_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' Only exactly zero hides the fee. Any non-zero amount, positive or negative, is
                ' shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Fee = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID As System.Nullable(Of Guid) Implements ILKAuditionApplicantViewModel.DiscountCodeID
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' Like InvoiceTransID, design mode supplies Guid.Empty as a value, so HasValue is
                ' True and the field shows.
                DiscountCodeID = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKAuditionApplicantModel.DiscountCodeID.HasValue Then
                    DiscountCodeID = LKAuditionApplicantModel.DiscountCodeID.Value
                Else
                    DiscountCodeID = Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("DiscountCodeID", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
            End If
            DiscountCodeID_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' The discount code field is hidden only when the model has no discount code.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Not DiscountCodeID.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DiscountCodeAmt As Decimal Implements ILKAuditionApplicantViewModel.DiscountCodeAmt
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                DiscountCodeAmt = 1
            Else
                DiscountCodeAmt = LKAuditionApplicantModel.DiscountCodeAmt
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            DiscountCodeAmt_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("DiscountCodeAmt", DiscountCodeAmt_Formatted) Then
                ' The discount amount uses the same CurrentCulture currency format as Fee.
                DiscountCodeAmt_Formatted = String.Format("{0:c}", DiscountCodeAmt)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("DiscountCodeAmt", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
            End If
            DiscountCodeAmt_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A zero discount hides the field. Any non-zero amount is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If DiscountCodeAmt = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Bursary1 As System.Nullable(Of Guid) Implements ILKAuditionApplicantViewModel.Bursary1
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' Design mode supplies Guid.Empty as a value here too, so Bursary1_Visible shows
                ' the field.
                Bursary1 = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKAuditionApplicantModel.Bursary1.HasValue Then
                    Bursary1 = LKAuditionApplicantModel.Bursary1.Value
                Else
                    Bursary1 = Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("Bursary1", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            End If
            Bursary1_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' The field is hidden only when the model has no first bursary.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Not Bursary1.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Bursary2 As System.Nullable(Of Guid) Implements ILKAuditionApplicantViewModel.Bursary2
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' Design mode supplies Guid.Empty as a value, so HasValue is True and the field
                ' shows.
                Bursary2 = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKAuditionApplicantModel.Bursary2.HasValue Then
                    Bursary2 = LKAuditionApplicantModel.Bursary2.Value
                Else
                    Bursary2 = Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("Bursary2", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            End If
            Bursary2_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' The field is hidden only when the model has no second bursary.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Not Bursary2.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt As Decimal Implements ILKAuditionApplicantViewModel.Bursary1Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                Bursary1Amt = 1
            Else
                Bursary1Amt = LKAuditionApplicantModel.Bursary1Amt
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Bursary1Amt_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("Bursary1Amt", Bursary1Amt_Formatted) Then
                ' The first bursary amount uses the CurrentCulture currency format.
                Bursary1Amt_Formatted = String.Format("{0:c}", Bursary1Amt)
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("Bursary1Amt", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Bursary1Amt_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A zero first-bursary amount hides the field, independently of whether Bursary1
                ' itself is set.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Bursary1Amt = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt As Decimal Implements ILKAuditionApplicantViewModel.Bursary2Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                Bursary2Amt = 1
            Else
                Bursary2Amt = LKAuditionApplicantModel.Bursary2Amt
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Bursary2Amt_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("Bursary2Amt", Bursary2Amt_Formatted) Then
                ' The second bursary amount uses the CurrentCulture currency format.
                Bursary2Amt_Formatted = String.Format("{0:c}", Bursary2Amt)
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("Bursary2Amt", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Bursary2Amt_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A zero second-bursary amount hides the field, independently of whether Bursary2
                ' is set.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Bursary2Amt = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATCode As Guid Implements ILKAuditionApplicantViewModel.VATCode
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                VATCode = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                VATCode = LKAuditionApplicantModel.VATCode
            End If
        End Get
    End Property
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("VATCode", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If
            VATCode_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' VATCode is shown under WillCheck even when it is Guid.Empty. This differs from
                ' the nullable ID fields, which hide when they are Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATRate As Single Implements ILKAuditionApplicantViewModel.VATRate
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' VATRate is a Single and has no _Formatted property, so views display the raw
                ' number.
                VATRate = 1
            Else
                VATRate = LKAuditionApplicantModel.VATRate
            End If
        End Get
    End Property
    Public ReadOnly Property VATRate_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("VATRate", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            VATRate_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' This is an exact floating-point comparison, so only a stored 0 hides the rate
                ' and any tiny non-zero value is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If VATRate = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GoodsValue As Decimal Implements ILKAuditionApplicantViewModel.GoodsValue
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                GoodsValue = 1
            Else
                GoodsValue = LKAuditionApplicantModel.GoodsValue
            End If
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            GoodsValue_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("GoodsValue", GoodsValue_Formatted) Then
                ' The goods value uses the CurrentCulture currency format.
                GoodsValue_Formatted = String.Format("{0:c}", GoodsValue)
            End If
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("GoodsValue", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If
            GoodsValue_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A zero goods value hides the field. Negative values are shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If GoodsValue = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATValue As Decimal Implements ILKAuditionApplicantViewModel.VATValue
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                VATValue = 1
            Else
                VATValue = LKAuditionApplicantModel.VATValue
            End If
        End Get
    End Property
    Public ReadOnly Property VATValue_Formatted As String
        Get
            VATValue_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("VATValue", VATValue_Formatted) Then
                ' The VAT value uses the CurrentCulture currency format.
                VATValue_Formatted = String.Format("{0:c}", VATValue)
            End If
        End Get
    End Property
    Public ReadOnly Property VATValue_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("VATValue", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            End If
            VATValue_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A zero VAT value hides the field even when VATRate is non-zero, because the two
                ' are tested separately.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If VATValue = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InterestSource As System.Nullable(Of Guid) Implements ILKAuditionApplicantViewModel.InterestSource
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' Design mode supplies Guid.Empty as a value, so InterestSource_Visible shows the
                ' field.
                InterestSource = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKAuditionApplicantModel.InterestSource.HasValue Then
                    InterestSource = LKAuditionApplicantModel.InterestSource.Value
                Else
                    InterestSource = Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property InterestSource_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("InterestSource", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("InterestSource", "Interest Source")
            End If
            InterestSource_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property InterestSource_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' The field is hidden only when the model has no interest source.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Not InterestSource.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm As System.Nullable(Of Guid) Implements ILKAuditionApplicantViewModel.AdditionalInformationForm
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' Design mode supplies Guid.Empty as a value, so the form field shows on the
                ' design surface.
                AdditionalInformationForm = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKAuditionApplicantModel.AdditionalInformationForm.HasValue Then
                    AdditionalInformationForm = LKAuditionApplicantModel.AdditionalInformationForm.Value
                Else
                    AdditionalInformationForm = Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("AdditionalInformationForm", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            AdditionalInformationForm_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' The field is hidden only when the model has no additional information form.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Not AdditionalInformationForm.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LeaveRequestDate As System.Nullable(Of Date) Implements ILKAuditionApplicantViewModel.LeaveRequestDate
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' The design-time date is a real value, so LeaveRequestDate_Visible shows the
                ' field in design mode.
                LeaveRequestDate = New Date(2000, 1, 1)
            Else
                If LKAuditionApplicantModel.LeaveRequestDate.HasValue Then
                    LeaveRequestDate = LKAuditionApplicantModel.LeaveRequestDate.Value
                Else
                    LeaveRequestDate = Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            LeaveRequestDate_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("LeaveRequestDate", LeaveRequestDate_Formatted) Then
                ' With no date the result stays the preset "". Passing the Nullable(Of Date) to
                ' String.Format boxes the underlying Date, so the dd-MMM-yy pattern applies to it.
                If LeaveRequestDate.HasValue Then
                    LeaveRequestDate_Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("LeaveRequestDate", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
            End If
            LeaveRequestDate_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' Only Nothing hides the date. Any stored date, however old, is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Not LeaveRequestDate.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LeaveRequestInfo As String Implements ILKAuditionApplicantViewModel.LeaveRequestInfo
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                LeaveRequestInfo = "(LeaveRequestInfo Value)"
            Else
                LeaveRequestInfo = LKAuditionApplicantModel.LeaveRequestInfo
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("LeaveRequestInfo", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("LeaveRequestInfo", "Leave Request Info")
            End If
            LeaveRequestInfo_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A Nothing or empty LeaveRequestInfo hides the field. Text made only of spaces is
                ' not "" and is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If LeaveRequestInfo = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LeaveReason As System.Nullable(Of Guid) Implements ILKAuditionApplicantViewModel.LeaveReason
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' Design mode supplies Guid.Empty as a value, so LeaveReason_Visible shows the
                ' field.
                LeaveReason = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKAuditionApplicantModel.LeaveReason.HasValue Then
                    LeaveReason = LKAuditionApplicantModel.LeaveReason.Value
                Else
                    LeaveReason = Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("LeaveReason", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
            End If
            LeaveReason_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' The field is hidden only when the model has no leave reason. LeaveReasonInfo is
                ' tested separately.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Not LeaveReason.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LeaveReasonInfo As String Implements ILKAuditionApplicantViewModel.LeaveReasonInfo
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                LeaveReasonInfo = "(LeaveReasonInfo Value)"
            Else
                LeaveReasonInfo = LKAuditionApplicantModel.LeaveReasonInfo
            End If
        End Get
    End Property
    Public ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("LeaveReasonInfo", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("LeaveReasonInfo", "Leave Reason Info")
            End If
            LeaveReasonInfo_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property LeaveReasonInfo_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A Nothing or empty LeaveReasonInfo hides the field. Text made only of spaces is
                ' still shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If LeaveReasonInfo = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FinishDate As System.Nullable(Of Date) Implements ILKAuditionApplicantViewModel.FinishDate
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' The design-time finish date has a value, so the field is visible on the design
                ' surface.
                FinishDate = New Date(2000, 1, 1)
            Else
                If LKAuditionApplicantModel.FinishDate.HasValue Then
                    FinishDate = LKAuditionApplicantModel.FinishDate.Value
                Else
                    FinishDate = Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property FinishDate_Formatted As String
        Get
            FinishDate_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("FinishDate", FinishDate_Formatted) Then
                ' With no finish date the result stays "". Otherwise the UI culture picks the
                ' month abbreviation, as with the other dates.
                If FinishDate.HasValue Then
                    FinishDate_Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("FinishDate", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
            End If
            FinishDate_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' Only Nothing hides the finish date.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Not FinishDate.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ChangeRequestDate As System.Nullable(Of Date) Implements ILKAuditionApplicantViewModel.ChangeRequestDate
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' The design-time change request date has a value, so the field is visible on the
                ' design surface.
                ChangeRequestDate = New Date(2000, 1, 1)
            Else
                If LKAuditionApplicantModel.ChangeRequestDate.HasValue Then
                    ChangeRequestDate = LKAuditionApplicantModel.ChangeRequestDate.Value
                Else
                    ChangeRequestDate = Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ChangeRequestDate_Formatted As String
        Get
            ChangeRequestDate_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("ChangeRequestDate", ChangeRequestDate_Formatted) Then
                ' With no change request date the result stays the preset "".
                If ChangeRequestDate.HasValue Then
                    ChangeRequestDate_Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ChangeRequestDate_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("ChangeRequestDate", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("ChangeRequestDate", "Change Request Date")
            End If
            ChangeRequestDate_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property ChangeRequestDate_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' Only Nothing hides the change request date.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Not ChangeRequestDate.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ChangeRequestInfo As String Implements ILKAuditionApplicantViewModel.ChangeRequestInfo
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ChangeRequestInfo = "(ChangeRequestInfo Value)"
            Else
                ChangeRequestInfo = LKAuditionApplicantModel.ChangeRequestInfo
            End If
        End Get
    End Property
    Public ReadOnly Property ChangeRequestInfo_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("ChangeRequestInfo", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("ChangeRequestInfo", "Change Request Info")
            End If
            ChangeRequestInfo_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property ChangeRequestInfo_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A Nothing or empty ChangeRequestInfo hides the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If ChangeRequestInfo = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Reason As String Implements ILKAuditionApplicantViewModel.Reason
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                Reason = "(Reason Value)"
            Else
                Reason = LKAuditionApplicantModel.Reason
            End If
        End Get
    End Property
    Public ReadOnly Property Reason_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("Reason", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Reason", "Reason")
            End If
            Reason_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property Reason_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A Nothing or empty Reason hides the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Reason = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Experience As String Implements ILKAuditionApplicantViewModel.Experience
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                Experience = "(Experience Value)"
            Else
                Experience = LKAuditionApplicantModel.Experience
            End If
        End Get
    End Property
    Public ReadOnly Property Experience_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("Experience", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("Experience", "Experience")
            End If
            Experience_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property Experience_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A Nothing or empty Experience hides the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If Experience = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionDsc As String Implements ILKAuditionApplicantViewModel.AuditionDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                AuditionDsc = "(AuditionDsc Value)"
            Else
                AuditionDsc = LKAuditionApplicantModel.AuditionDsc
            End If
        End Get
    End Property
    Public ReadOnly Property AuditionDsc_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("AuditionDsc", labelDsc) Then
                ' This falls back to the same text as Audition_Label, so both fields can carry the
                ' label "Audition" on one screen.
                labelDsc = EnsembleViewModel.GetTextString("AuditionDsc", "Audition")
            End If
            AuditionDsc_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionDsc_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("AuditionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A Nothing or empty AuditionDsc hides the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If AuditionDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceType As Guid Implements ILKAuditionApplicantViewModel.ServiceType
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ServiceType = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ServiceType = LKAuditionApplicantModel.ServiceType
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("ServiceType", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            End If
            ServiceType_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' As with the other non-nullable IDs, ServiceType is shown under WillCheck
                ' regardless of its value.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FirstName As String Implements ILKAuditionApplicantViewModel.FirstName
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                FirstName = "(FirstName Value)"
            Else
                FirstName = LKAuditionApplicantModel.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("FirstName", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            FirstName_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A Nothing or empty FirstName hides the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If FirstName = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LastName As String Implements ILKAuditionApplicantViewModel.LastName
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                LastName = "(LastName Value)"
            Else
                LastName = LKAuditionApplicantModel.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("LastName", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            LastName_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A Nothing or empty LastName hides the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If LastName = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKAuditionApplicantViewModel.BlockAllCommunication
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' False is the design-time value here. Since visibility ignores the value, the
                ' field still appears in design mode.
                BlockAllCommunication = False
            Else
                BlockAllCommunication = LKAuditionApplicantModel.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("BlockAllCommunication", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            BlockAllCommunication_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' The flag is shown under WillCheck whether it is True or False, so a False value
                ' is displayed rather than hidden.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransValue As Decimal Implements ILKAuditionApplicantViewModel.TransValue
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' The design-time 1 keeps the transaction value visible and formatted on the
                ' design surface.
                TransValue = 1
            Else
                TransValue = LKAuditionApplicantModel.TransValue
            End If
        End Get
    End Property
    Public ReadOnly Property TransValue_Formatted As String
        Get
            TransValue_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("TransValue", TransValue_Formatted) Then
                ' The transaction value uses the CurrentCulture currency format.
                TransValue_Formatted = String.Format("{0:c}", TransValue)
            End If
        End Get
    End Property
    Public ReadOnly Property TransValue_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("TransValue", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            TransValue_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A zero transaction value hides the field. Negative values are shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If TransValue = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PaidValue As Decimal Implements ILKAuditionApplicantViewModel.PaidValue
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionApplicantModel Is Nothing Then
                ' The design-time 1 keeps the paid value visible and formatted on the design
                ' surface.
                PaidValue = 1
            Else
                PaidValue = LKAuditionApplicantModel.PaidValue
            End If
        End Get
    End Property
    Public ReadOnly Property PaidValue_Formatted As String
        Get
            PaidValue_Formatted = ""
            'Call the UserCode to check for a LKAuditionApplicantModel property formatting
            'Override the returned value with a value from the custom code if it returns true
            If Not UserGetFormattedValue("PaidValue", PaidValue_Formatted) Then
                ' The paid value uses the CurrentCulture currency format.
                PaidValue_Formatted = String.Format("{0:c}", PaidValue)
            End If
        End Get
    End Property
    Public ReadOnly Property PaidValue_Label As String
        Get
            Dim labelDsc As String = ""

            'Call the UserCode to check for a LKAuditionApplicantModel label description
            'Override the returned string with a Dsc from the custom code if it returns true
            If Not UserGetLabelDsc("PaidValue", labelDsc) Then
                labelDsc = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If
            PaidValue_Label = labelDsc
        End Get
    End Property
    Public ReadOnly Property PaidValue_Visible As Boolean
        Get
            'Call the UserCode to check for a LKAuditionApplicantModel property visibility
            'Override the returned visibility with the custom code if it returns something other than default(WillCheck)
            Select Case UserCodeCheckVisibility("PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue : Return True
                ' A zero paid value hides the field, so an unpaid record shows no paid line under
                ' WillCheck.
                Case TortenixCoreEnums.CheckVisibilityEnum.WillCheck : If PaidValue = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' GetAbbrv is tried first. Only a blank or Nothing result falls back to an
            ' abbreviation built from DisplayName, because VB's = treats Nothing as "".
            AbbrvDsc = Me.GetAbbrv
            If AbbrvDsc = "" Then
                AbbrvDsc = Tortenix.Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' DisplayName comes straight from GetDisplayName, with no design-mode or null-model
            ' check of its own.
            DisplayName = Me.GetDisplayName
        End Get
    End Property
    ''' <summary>
    ''' Loads one record by ID through the audition applicant proxy and makes it the source that
    ''' every value property here reads. On an unsuccessful reply the current model is left
    ''' untouched, so the view keeps showing the previous record, or the placeholders if none was
    ''' loaded, and the caller gets the server's reply converted to a ServerReplyContext. Inside
    ''' this method the parameter ID hides the ID property, so ID here always means the requested
    ''' key.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
        Dim pxy As New DataProxy.AuditionApplicantProxy
        ' Any exception thrown by the lookup is not caught here and reaches the caller instead of
        ' coming back as an unsuccessful reply.
        Dim svr As ServerLKModelReplyContext(Of LKAuditionApplicantModel) = Await pxy.AuditionApplicantLookupItemAsync(ID, False)
        ' Returning before the assignment is what stops a failed lookup from clearing or replacing
        ' LKAuditionApplicantModel.
        If Not svr.Success Then Return svr.ToServerReplyContext
        ' From here on every getter reads the new model. The auto-implemented property setter
        ' raises no change notification of its own.
        LKAuditionApplicantModel = svr.Model
        ' On success the caller gets a fresh ServerReplyContext, not svr, so the model reply
        ' object does not leave this method.
        Return New ServerReplyContext
    End Function
End Class
