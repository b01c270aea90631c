' Exposes, read-only, the fields of the hire record that this hire was progressed from, each read
' through ProgressedFrom_HireLK with null-conditional access so a missing linked hire gives an
' empty or zero value instead of an exception. Most fields come as a group of properties: the
' value, which returns a fixed placeholder in design mode; a label; sometimes a formatted text;
' and a visibility flag. Labels and formatted text first offer the user hooks UserGetLabelDsc and
' UserGetFormattedValue a chance to fill the result, and use built-in defaults only when a hook
' returns False. Visibility first asks UserCodeCheckVisibility, and only when that answers
' Notspecified does it decide for itself from ViewMode and whether the value is empty. None of
' these properties store anything, so every read recomputes from the linked hire and the hooks.
Imports Tortenix.Xperios.Core
Partial Public Class HireViewModel
#Region "Followup Possible 20240516"


    ''' <summary>
    ''' Decides whether the linked hire's notes are shown, using the same three-stage rule as the
    ''' other visibility properties in this file: the user hook's verdict, then ViewMode, then
    ''' emptiness.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Notes_Visible As Boolean
        Get
            ' An explicit Hide or Show from the user hook is final, so ViewMode and the value are
            ' only consulted when the hook leaves the choice open.
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Insert mode hides empty values; in any other mode a Notspecified field
                    ' is shown even when it holds nothing.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' VB string equality treats Nothing as equal to "", so notes that are
                        ' Nothing are hidden here just like blank notes.
                        If ProgressedFrom_Notes = "" Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Hire Values"
#Region "Hire Values AdditionalInformationForm"
    ''' <summary>
    ''' The VSEditor attribute names the tblHire column whose value this property mirrors from the
    ''' linked hire.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationForm")>
    Public ReadOnly Property ProgressedFrom_AdditionalInformationForm As Guid?
        Get
            ' Design mode returns a fixed non-null Guid, so design surfaces get a value without a
            ' linked hire, and the matching visibility check sees HasValue as True.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The ?. operator yields an empty Guid? when ProgressedFrom_HireLK is Nothing, and
                ' the Insert-mode visibility rule then hides this field.
                Return Me.ProgressedFrom_HireLK?.AdditionalInformationForm
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds the caption for the field from the user hook first, then from the language table.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AdditionalInformationForm_Label As String
        Get
            Dim lLabel As String = ""
            ' UserGetLabelDsc fills lLabel through its ByRef argument and returns True when it
            ' supplies a caption; only on False is the language lookup used.
            If Not Me.UserGetLabelDsc("ProgressedFrom_AdditionalInformationForm", lLabel) Then
                ' The first argument is the lookup key and the second is the English text used
                ' when the key has no entry.
                lLabel = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return lLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Keys are Guid? values, so emptiness is tested with HasValue rather than
                        ' by comparing to "" or zero.
                        If Not Me.ProgressedFrom_AdditionalInformationForm.HasValue Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Hire Values AdditionalInformationXML"
    ''' <summary>
    ''' MaxLength limits this column's editor to 10000 characters.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property ProgressedFrom_AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            Else
                ' Returns Nothing when there is no linked hire, and the formatted and visibility
                ' properties below then treat it as empty.
                Return Me.ProgressedFrom_HireLK?.AdditionalInformationXML
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AdditionalInformationXML_Formatted As String
        Get
            Dim lText As String = ""
            ' A user formatter, when it returns True, fully replaces the default XML formatting.
            If Not Me.UserGetFormattedValue("ProgressedFrom_AdditionalInformationXML", lText) Then
                ' CoreFunctions.FormatXMLContent produces the default display text from the raw
                ' XML string.
                lText = CoreFunctions.FormatXMLContent(Me.ProgressedFrom_AdditionalInformationXML)
            End If
            Return lText
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AdditionalInformationXML_Label As String
        Get
            Dim lLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_AdditionalInformationXML", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return lLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Comparing with "" catches both an empty string and Nothing, so in Insert
                        ' mode a missing linked hire hides this field.
                        If ProgressedFrom_AdditionalInformationXML = "" Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Hire Values ResourceGroup"
    <VSEditor("tblHire", "ResourceGroup")>
    Public ReadOnly Property ProgressedFrom_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.ProgressedFrom_HireLK?.ResourceGroup
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ResourceGroup_Label As String
        Get
            Dim lLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_ResourceGroup", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return lLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ResourceGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        If Not Me.ProgressedFrom_ResourceGroup.HasValue Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Hire Values ResourceType"
    <VSEditor("tblHire", "ResourceType")>
    Public ReadOnly Property ProgressedFrom_ResourceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.ProgressedFrom_HireLK?.ResourceType
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ResourceType_Label As String
        Get
            Dim lLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_ResourceType", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return lLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ResourceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        If Not Me.ProgressedFrom_ResourceType.HasValue Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Hire Values Quantity"
    ''' <summary>
    ''' Quantity is a non-nullable Integer, so an absent linked hire and a genuine quantity of 0
    ''' look the same to callers.
    ''' </summary>
    <VSEditor("tblHire", "Quantity")>
    Public ReadOnly Property ProgressedFrom_Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is 1, a non-zero value, so the field stays visible
                ' in the designer.
                Return 1
            Else
                ' If(x, 0) turns the Integer? from ?. into 0 when there is no linked hire.
                Return If(Me.ProgressedFrom_HireLK?.Quantity, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Quantity_Label As String
        Get
            Dim lLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_Quantity", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return lLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Quantity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' For an Integer, "= Nothing" means "= 0", so in Insert mode a quantity of
                        ' 0 is hidden; for example, with no linked hire the value is 0 and this
                        ' returns False.
                        If Me.ProgressedFrom_Quantity = Nothing Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Hire Values Booker"
    <VSEditor("tblHire", "Booker")>
    Public ReadOnly Property ProgressedFrom_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.ProgressedFrom_HireLK?.Booker
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Booker_Label As String
        Get
            Dim lLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_Booker", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return lLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        If Not Me.ProgressedFrom_Booker.HasValue Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Hire Values Debtor"
    <VSEditor("tblHire", "Debtor")>
    Public ReadOnly Property ProgressedFrom_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.ProgressedFrom_HireLK?.Debtor
            End If
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Debtor_Label As String
        Get
            Dim lLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_Debtor", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return lLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        If Not Me.ProgressedFrom_Debtor.HasValue Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Hire Values LeaveRequestNotificationDate"
    <VSEditor("tblHire", "LeaveRequestNotificationDate")>
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' A fixed date placeholder keeps the nullable date non-empty in design mode, so
                ' the formatted text below is not blank.
                Return CDate("01-Jan-2000")
            Else
                ' Gives an empty DateTime? when there is no linked hire or the linked hire has no
                ' notification date.
                Return Me.ProgressedFrom_HireLK?.LeaveRequestNotificationDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns "" when there is no date, so a missing value never shows as a default date.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim lText As String = ""
            If Not Me.UserGetFormattedValue("ProgressedFrom_LeaveRequestNotificationDate", lText) Then
                If Me.ProgressedFrom_LeaveRequestNotificationDate.HasValue Then
                    ' Formats with the UI culture as day, abbreviated month and two-digit year;
                    ' for example, 1 January 2000 under an English UI culture gives "01-Jan-00".
                    lText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_LeaveRequestNotificationDate)
                End If
            End If
            Return lText
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Label As String
        Get
            Dim lLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_LeaveRequestNotificationDate", lLabel) Then
                ' The fallback caption is "Notification", not the column name, unless the language
                ' table overrides it.
                lLabel = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return lLabel
        End Get
    End Property


#End Region

#Region "Hire Values LeaveRequestDate"




#End Region

#Region "Hire Values LeaveRequestInfo"



#End Region

#Region "Hire Values LeaveReasonInfo"



#End Region

#Region "Hire Values ActivityRate"


#End Region

#Region "Hire Values VATCode"


#End Region

#Region "Hire Values VATRate"
    ''' <summary>
    ''' VAT rate is a Single, so the stored rate reaches callers as a single-precision number.
    ''' </summary>
    <VSEditor("tblHire", "VATRate")>
    Public ReadOnly Property ProgressedFrom_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' An absent linked hire gives 0.0F, which the visibility rule below treats as
                ' empty.
                Return If(Me.ProgressedFrom_HireLK?.VATRate, 0.0F)
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATRate_Formatted As String
        Get
            Dim lText As String = ""
            If Not Me.UserGetFormattedValue("ProgressedFrom_VATRate", lText) Then
                ' This overload has no format provider, so the current culture's decimal separator
                ' is used; for example, 17.5 shows as "17.5" or "17,5" depending on that culture.
                lText = String.Format("{0}", Me.ProgressedFrom_VATRate)
            End If
            Return lText
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATRate_Label As String
        Get
            Dim lLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_VATRate", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return lLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' "= Nothing" on a Single compares with 0.0, so a zero VAT rate is hidden
                        ' in Insert mode exactly like a missing one.
                        If Me.ProgressedFrom_VATRate = Nothing Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Hire Values Fee"
    ''' <summary>
    ''' Fee is a Decimal defaulting to 0D, so a fee of zero and an absent linked hire cannot be told
    ''' apart here.
    ''' </summary>
    <VSEditor("tblHire", "Fee")>
    Public ReadOnly Property ProgressedFrom_Fee As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' If(…, 0D) unwraps the Decimal? from ?. and uses 0D when there is no linked hire.
                Return If(Me.ProgressedFrom_HireLK?.Fee, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Fee_Formatted As String
        Get
            Dim lText As String = ""
            If Not Me.UserGetFormattedValue("ProgressedFrom_Fee", lText) Then
                ' "{0:c}" formats as currency in the current culture; for example, the design-mode
                ' value 1D shows as "£1.00" under en-GB, and 0D still gives a currency string
                ' rather than "".
                lText = String.Format("{0:c}", Me.ProgressedFrom_Fee)
            End If
            Return lText
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Fee_Label As String
        Get
            Dim lLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_Fee", lLabel) Then
                lLabel = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return lLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Fee_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' In Insert mode a fee of exactly 0 is hidden, and any non-zero fee,
                        ' including a negative one, is shown.
                        If Me.ProgressedFrom_Fee = Nothing Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Hire Values Remission"


#End Region

#Region "Hire Values RemissionAmt"
    ''' <summary>
    ''' Follows the same Decimal pattern as Fee, reading RemissionAmt from the linked hire.
    ''' </summary>
    <VSEditor("tblHire", "RemissionAmt")>
    Public ReadOnly Property ProgressedFrom_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' When there is no linked hire this gives 0D, which the visibility check treats as
                ' an empty value.
                Return If(Me.ProgressedFrom_HireLK?.RemissionAmt, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_RemissionAmt_Formatted As String
        Get
            Dim lText As String = ""
            If Not Me.UserGetFormattedValue("ProgressedFrom_RemissionAmt", lText) Then
                ' Currency formatting uses the current culture, as for Fee, and applies only when
                ' the user formatter declines.
                lText = String.Format("{0:c}", Me.ProgressedFrom_RemissionAmt)
            End If
            Return lText
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_RemissionAmt_Label As String
        Get
            Dim lLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressedFrom_RemissionAmt", lLabel) Then
                ' The fallback caption is "Remission Amt" unless the language table provides
                ' another text for this key.
                lLabel = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return lLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_RemissionAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressedFrom_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' A remission amount of 0, including the 0D used when there is no linked
                        ' hire, hides the field in Insert mode.
                        If Me.ProgressedFrom_RemissionAmt = Nothing Then
                            Return False
                        Else : Return True
                        End If
                    Else : Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
