' Properties of an exam-session applicant view model that expose one applicant record's fields to
' bindings, each with matching label, tooltip, formatted-text and visibility companions. Every
' editable setter passes the new value to ChangePropertyValue against ItemModel. It raises change
' notifications for the field and the companions derived from it, then flags the item, the
' attached parent collection and this view model as modified and reports the old value through
' PropertyModified. Getters return fixed placeholders in design mode, otherwise read ItemModel,
' then fall back to LKExamSessionApplicantViewModel by field name, then Nothing. Label and tooltip
' text prefer user-defined overrides and fall back to language strings with English defaults, and
' visibility first asks UserCodeCheckVisibility before applying ViewMode and value rules.
Imports System.Xml.Serialization
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Nullable Guid reference, edited through the same write-notify-flag sequence as the other
    ''' editable fields here; a Nothing value is accepted and stored as a cleared reference.
    ''' </summary>
    Public Overrides Property Bursary2 As System.Guid?
        Set(value As System.Guid?)
            ' Without an ItemModel the setter does nothing at all: the value is dropped, no
            ' notification is raised and nothing is flagged as modified.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' below receives the value as it was before this assignment.
                Dim originalValue = ItemModel.Bursary2
                ' ChangePropertyValue receives the model property, the new value and the field
                ' name; only a True result causes change notifications to be raised.
                Dim doRaisePropertyChanged = ChangePropertyValue(ItemModel.Bursary2, value, "Bursary2")
                If doRaisePropertyChanged Then
                    RaisePropertyChanged("Bursary2")

                    ' The visibility and lookup companions are raised as well, so bindings that
                    ' read Bursary2_Visible or Bursary2_Bursary2LK re-read them after the value
                    ' moves.
                    RaisePropertyChanged("Bursary2_Visible")
                    RaisePropertyChanged("Bursary2_Bursary2LK")
                End If
                ' These dirty flags are set even when ChangePropertyValue returned False, so
                ' assigning a value equal to the current one still marks the record, collection
                ' and view model as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is only touched while Attached is True, so a view model outside
                ' a collection updates only its own flags.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified gets the field name and the pre-change value captured above;
                ' the third argument is True on every call in this file.
                PropertyModified("Bursary2", originalValue, True)
            End If
        End Set
        Get
            ' In design mode a fixed placeholder is returned and neither ItemModel nor the lookup
            ' is read.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Bursary2
                ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                    ' With no ItemModel, the value is read by field name from
                    ' LKExamSessionApplicantViewModel, which must know the key "Bursary2" with a
                    ' matching type.
                    Return LKExamSessionApplicantViewModel.GetValue(Of System.Guid?)("Bursary2")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary2_Label As String
        Get
            Dim lblValue As String = ""
            ' UserGetLabelDsc is tried first; only when it returns False is the localized string
            ' for key "Bursary2" used, with "Bursary 2" as its default.
            If Not UserGetLabelDsc("Bursary2", lblValue) Then
                lblValue = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return lblValue
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary2_ToolTip As String
        Get
            ' An empty result from UserDefinedToolTip means no user tooltip; VB string equality
            ' also treats Nothing as equal to "", so a Nothing result falls back too.
            Dim toolTipValue As String = UserDefinedToolTip("Bursary2")
            If toolTipValue = "" Then toolTipValue = XperiosLanguage.GetLanguageString("Bursary2_ToolTip", "Enter Bursary 2")
            Return toolTipValue
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount; unlike the nullable fields it cannot be cleared, only set to a number.
    ''' </summary>
    Public Overrides Property Bursary2Amt As Decimal
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalValue = ItemModel.Bursary2Amt
                Dim doRaisePropertyChanged = ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt")
                If doRaisePropertyChanged Then
                    RaisePropertyChanged("Bursary2Amt")

                    ' Bursary2Amt_Formatted is refreshed alongside because its text is derived
                    ' from this amount.
                    RaisePropertyChanged("Bursary2Amt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Bursary2Amt", originalValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder value for previews.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Bursary2Amt
                ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                    Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("Bursary2Amt")
                Else
                    ' Returning Nothing from a Decimal property yields 0, so an unbound view model
                    ' reports an amount of 0.
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim lblValue As String = ""
            ' User label first, otherwise the language string for "Bursary2Amt" defaulting to
            ' "Bursary 2 Amt".
            If Not UserGetLabelDsc("Bursary2Amt", lblValue) Then
                lblValue = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return lblValue
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim toolTipValue As String = UserDefinedToolTip("Bursary2Amt")
            If toolTipValue = "" Then toolTipValue = XperiosLanguage.GetLanguageString("Bursary2Amt_ToolTip", "Enter Bursary 2 Amt")
            Return toolTipValue
        End Get
    End Property


    ''' <summary>
    ''' Display text for CertificateCost; a user-supplied formatted value wins, otherwise the
    ''' standard currency format of the current culture is applied.
    ''' </summary>
    Public ReadOnly Property CertificateCost_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("CertificateCost", strValue) Then
                ' The "c" specifier uses the current culture's currency symbol and decimals; for
                ' example 12.5 under an en-US culture becomes "$12.50".
                strValue = $"{CertificateCost:c}"
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute carries the table name tblExamSessionApplicant and the column name
    ''' CertificateCost for this property.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "CertificateCost")>
    Public Property CertificateCost As Decimal
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalValue = ItemModel.CertificateCost
                ' Same pattern as Bursary2Amt, but this property is declared here rather than
                ' overriding a base member.
                Dim doRaisePropertyChanged = ChangePropertyValue(ItemModel.CertificateCost, value, "CertificateCost")
                If doRaisePropertyChanged Then
                    RaisePropertyChanged("CertificateCost")

                    ' CertificateCost_Formatted and CertificateCost_Visible read this value, so
                    ' their bindings must refresh with it.
                    RaisePropertyChanged("CertificateCost_Formatted")
                    RaisePropertyChanged("CertificateCost_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("CertificateCost", originalValue, True)
            End If
        End Set
        Get
            ' Returns 1 in design mode, so CertificateCost_Visible in ViewMode 0 shows the field
            ' in previews.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.CertificateCost
                ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                    Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("CertificateCost")
                Else
                    ' Nothing converts to 0 for Decimal, which CertificateCost_Visible then treats
                    ' as hidden in ViewMode 0.
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property CertificateCost_Label As String
        Get
            Dim lblValue As String = ""
            ' Falls back to the language key "CertificateCost" with default "Certificate Cost"
            ' when no user label is defined.
            If Not UserGetLabelDsc("CertificateCost", lblValue) Then
                lblValue = XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost")
            End If
            Return lblValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided first by UserCodeCheckVisibility; only when it reports Notspecified do
    ''' the built-in rules apply.
    ''' </summary>
    Public ReadOnly Property CertificateCost_Visible As Boolean
        Get
            ' Hide and Show are final; any enum value other than the three listed hides the field.
            Select Case UserCodeCheckVisibility("CertificateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 a zero cost is hidden: a cost of 0 returns False and a cost of
                    ' 25 returns True. In every other ViewMode the field is shown.
                    If ViewMode = 0 Then
                        If CertificateCost = 0 Then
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

    Public ReadOnly Property CertificateCost_ToolTip As String
        Get
            ' User tooltip first, otherwise the language key "CertificateCost_ToolTip" defaulting
            ' to "Enter Certificate Cost".
            Dim toolTipValue As String = UserDefinedToolTip("CertificateCost")
            If toolTipValue = "" Then toolTipValue = XperiosLanguage.GetLanguageString("CertificateCost_ToolTip", "Enter Certificate Cost")
            Return toolTipValue
        End Get
    End Property


    ''' <summary>
    ''' Boolean flag column on tblExamSessionApplicant; the setter raises no companion notifications
    ''' because none of the other properties here read it.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "CertificateRequired")>
    Public Property CertificateRequired As Boolean
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim originalValue = ItemModel.CertificateRequired
                ' Same write, notify and flag sequence as the other fields; an unchanged value
                ' still marks the record as modified.
                Dim doRaisePropertyChanged = ChangePropertyValue(ItemModel.CertificateRequired, value, "CertificateRequired")
                If doRaisePropertyChanged Then
                    RaisePropertyChanged("CertificateRequired")

                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("CertificateRequired", originalValue, True)
            End If
        End Set
        Get
            ' False in design mode, so previews show an unticked flag.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.CertificateRequired
                ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                    Return LKExamSessionApplicantViewModel.GetValue(Of Boolean)("CertificateRequired")
                Else
                    ' Nothing converts to False for a Boolean property.
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property CertificateRequired_Label As String
        Get
            Dim lblValue As String = ""
            If Not UserGetLabelDsc("CertificateRequired", lblValue) Then
                lblValue = XperiosLanguage.GetLanguageString("CertificateRequired", "Certificate Required")
            End If
            Return lblValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the user-code override, and when none is given the flag is shown
    ''' regardless of its value.
    ''' </summary>
    Public ReadOnly Property CertificateRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CertificateRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so every ViewMode shows the field when
                    ' the user code leaves visibility unspecified.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CertificateRequired_ToolTip As String
        Get
            ' User tooltip first, otherwise "Enter Certificate Required" from the language key
            ' "CertificateRequired_ToolTip".
            Dim toolTipValue As String = UserDefinedToolTip("CertificateRequired")
            If toolTipValue = "" Then toolTipValue = XperiosLanguage.GetLanguageString("CertificateRequired_ToolTip", "Enter Certificate Required")
            Return toolTipValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable date whose setter also refreshes the formatted-text and visibility companions.
    ''' </summary>
    Public Overrides Property ChangeRequestDate As System.DateTime?
        Set(value As System.DateTime?)
            If ItemModel IsNot Nothing Then
                Dim originalValue = ItemModel.ChangeRequestDate
                Dim doRaisePropertyChanged = ChangePropertyValue(ItemModel.ChangeRequestDate, value, "ChangeRequestDate")
                If doRaisePropertyChanged Then
                    RaisePropertyChanged("ChangeRequestDate")

                    ' The formatted text and visibility are derived from the date, so both must
                    ' re-read after it changes.
                    RaisePropertyChanged("ChangeRequestDate_Formatted")
                    RaisePropertyChanged("ChangeRequestDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ChangeRequestDate", originalValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed placeholder date for design mode; CDate parses the literal text with the
                ' current culture.
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Both branches yield the same nullable result; a record without a date
                    ' returns Nothing rather than a default DateTime.
                    If ItemModel.ChangeRequestDate.HasValue Then
                        Return ItemModel.ChangeRequestDate
                    Else
                        Return Nothing
                    End If
                ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                    ' Fallback read of "ChangeRequestDate" from the lookup view model as a
                    ' nullable DateTime.
                    Return LKExamSessionApplicantViewModel.GetValue(Of System.DateTime?)("ChangeRequestDate")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_Label As String
        Get
            Dim lblValue As String = ""
            ' Falls back to the language key "ChangeRequestDate" with default "Change Request
            ' Date".
            If Not UserGetLabelDsc("ChangeRequestDate", lblValue) Then
                lblValue = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return lblValue
        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_ToolTip As String
        Get
            Dim toolTipValue As String = UserDefinedToolTip("ChangeRequestDate")
            ' Falls back to "Enter Change Request Date" when no user tooltip exists.
            If toolTipValue = "" Then toolTipValue = XperiosLanguage.GetLanguageString("ChangeRequestDate_ToolTip", "Enter Change Request Date")
            Return toolTipValue
        End Get
    End Property

    ''' <summary>
    ''' Free-text field; its setter ignores Nothing entirely.
    ''' </summary>
    Public Overrides Property ChangeRequestInfo As String
        Set(value As String)
            ' Assigning Nothing leaves the stored text and all flags untouched, whereas an empty
            ' string is written normally. To clear the field, assign "".
            If value IsNot Nothing Then

                If ItemModel IsNot Nothing Then
                    Dim originalValue = ItemModel.ChangeRequestInfo
                    ' The value reaches this call only when it is non-null and an ItemModel is
                    ' present.
                    Dim doRaisePropertyChanged = ChangePropertyValue(ItemModel.ChangeRequestInfo, value, "ChangeRequestInfo")
                    If doRaisePropertyChanged Then
                        RaisePropertyChanged("ChangeRequestInfo")

                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("ChangeRequestInfo", originalValue, True)
                End If
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder text, so previews show which field is bound.
                Return "(ChangeRequestInfo Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ChangeRequestInfo
                ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                    ' Fallback read of the text by field name from the lookup view model.
                    Return LKExamSessionApplicantViewModel.GetValue(Of System.String)("ChangeRequestInfo")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestInfo_Label As String
        Get
            Dim lblValue As String = ""
            ' Falls back to the language key "ChangeRequestInfo" with default "Change Request
            ' Info".
            If Not UserGetLabelDsc("ChangeRequestInfo", lblValue) Then
                lblValue = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return lblValue
        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestInfo_ToolTip As String
        Get
            Dim toolTipValue As String = UserDefinedToolTip("ChangeRequestInfo")
            ' Falls back to "Enter Change Request Info" when no user tooltip is defined.
            If toolTipValue = "" Then toolTipValue = XperiosLanguage.GetLanguageString("ChangeRequestInfo_ToolTip", "Enter Change Request Info")
            Return toolTipValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable reference whose setter also refreshes the Debtor_Visible and Debtor_DebtorLK
    ''' companions.
    ''' </summary>
    Public Overrides Property Debtor As System.Guid?
        Set(value As System.Guid?)
            If ItemModel IsNot Nothing Then
                Dim originalValue = ItemModel.Debtor
                Dim doRaisePropertyChanged = ChangePropertyValue(ItemModel.Debtor, value, "Debtor")
                If doRaisePropertyChanged Then
                    RaisePropertyChanged("Debtor")

                    ' These companions depend on Debtor, so their bindings must refresh whenever
                    ' it changes.
                    RaisePropertyChanged("Debtor_Visible")
                    RaisePropertyChanged("Debtor_DebtorLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Debtor", originalValue, True)
            End If
        End Set
        Get
            ' Design-mode placeholder Guid returned without touching ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' A missing debtor is returned as Nothing; the HasValue check does not change
                    ' the result for a nullable.
                    If ItemModel.Debtor.HasValue Then
                        Return ItemModel.Debtor
                    Else
                        Return Nothing
                    End If
                ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                    ' Fallback read of "Debtor" as a nullable Guid from the lookup view model.
                    Return LKExamSessionApplicantViewModel.GetValue(Of System.Guid?)("Debtor")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property Debtor_Label As String
        Get
            Dim lblValue As String = ""
            ' Label falls back to the language key "Debtor" with the same English default.
            If Not UserGetLabelDsc("Debtor", lblValue) Then
                lblValue = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return lblValue
        End Get
    End Property

    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            Dim toolTipValue As String = UserDefinedToolTip("Debtor")
            If toolTipValue = "" Then toolTipValue = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            Return toolTipValue
        End Get
    End Property

    ''' <summary>
    ''' Decimal discount; the setter refreshes Discount_Formatted because that text is derived from
    ''' it.
    ''' </summary>
    Public Overrides Property Discount As Decimal
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim originalValue = ItemModel.Discount
                Dim doRaisePropertyChanged = ChangePropertyValue(ItemModel.Discount, value, "Discount")
                If doRaisePropertyChanged Then
                    RaisePropertyChanged("Discount")

                    RaisePropertyChanged("Discount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Discount", originalValue, True)
            End If
        End Set
        Get
            ' Design-mode placeholder of 1; outside design mode an unbound view model yields
            ' Nothing, which is 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Discount
                ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                    Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("Discount")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property Discount_Label As String
        Get
            Dim lblValue As String = ""
            ' User label first, otherwise the language key "Discount" defaulting to "Discount".
            If Not UserGetLabelDsc("Discount", lblValue) Then
                lblValue = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return lblValue
        End Get
    End Property

    Public Overrides ReadOnly Property Discount_ToolTip As String
        Get
            Dim toolTipValue As String = UserDefinedToolTip("Discount")
            If toolTipValue = "" Then toolTipValue = XperiosLanguage.GetLanguageString("Discount_ToolTip", "Enter Discount")
            Return toolTipValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable reference whose change refreshes its visibility and its DiscountCodeIDLK lookup
    ''' companion.
    ''' </summary>
    Public Overrides Property DiscountCodeID As System.Guid?
        Set(value As System.Guid?)
            If ItemModel IsNot Nothing Then
                Dim originalValue = ItemModel.DiscountCodeID
                Dim doRaisePropertyChanged = ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID")
                If doRaisePropertyChanged Then
                    RaisePropertyChanged("DiscountCodeID")

                    ' These companions read DiscountCodeID, so they are refreshed together with
                    ' it.
                    RaisePropertyChanged("DiscountCodeID_Visible")
                    RaisePropertyChanged("DiscountCodeID_DiscountCodeIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("DiscountCodeID", originalValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Nothing is returned when the model has no code assigned.
                    If ItemModel.DiscountCodeID.HasValue Then
                        Return ItemModel.DiscountCodeID
                    Else
                        Return Nothing
                    End If
                ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                    Return LKExamSessionApplicantViewModel.GetValue(Of System.Guid?)("DiscountCodeID")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim lblValue As String = ""
            ' Falls back to the language key "DiscountCodeID" with default "Discount Code ID".
            If Not UserGetLabelDsc("DiscountCodeID", lblValue) Then
                lblValue = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return lblValue
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim toolTipValue As String = UserDefinedToolTip("DiscountCodeID")
            If toolTipValue = "" Then toolTipValue = XperiosLanguage.GetLanguageString("DiscountCodeID_ToolTip", "Enter Discount Code ID")
            Return toolTipValue
        End Get
    End Property

    ''' <summary>
    ''' Text field with the same null-ignoring setter as ChangeRequestInfo: Nothing is discarded and
    ''' "" is stored.
    ''' </summary>
    Public Overrides Property DiscountDsc As String
        Set(value As String)
            ' A Nothing assignment returns here without writing, notifying or flagging anything.
            If value IsNot Nothing Then

                If ItemModel IsNot Nothing Then
                    Dim originalValue = ItemModel.DiscountDsc
                    Dim doRaisePropertyChanged = ChangePropertyValue(ItemModel.DiscountDsc, value, "DiscountDsc")
                    If doRaisePropertyChanged Then
                        RaisePropertyChanged("DiscountDsc")

                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("DiscountDsc", originalValue, True)
                End If
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder text.
                Return "(DiscountDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DiscountDsc
                ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                    Return LKExamSessionApplicantViewModel.GetValue(Of System.String)("DiscountDsc")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountDsc_Label As String
        Get
            Dim lblValue As String = ""
            ' Its English default "Discount" is the same text Discount_Label falls back to, so
            ' both captions read alike unless the language strings or user labels differ.
            If Not UserGetLabelDsc("DiscountDsc", lblValue) Then
                lblValue = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return lblValue
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountDsc_ToolTip As String
        Get
            Dim toolTipValue As String = UserDefinedToolTip("DiscountDsc")
            ' Falls back to "Enter Discount", the same default tooltip text as Discount.
            If toolTipValue = "" Then toolTipValue = XperiosLanguage.GetLanguageString("DiscountDsc_ToolTip", "Enter Discount")
            Return toolTipValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable exam-centre reference, declared here and paired with ExamCentre_IsChecked, which
    ''' lets a checkbox clear it or seed it.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamCentre")>
    Public Property ExamCentre As System.Guid?
        Set(value As System.Guid?)
            If ItemModel IsNot Nothing Then
                Dim originalValue = ItemModel.ExamCentre
                Dim doRaisePropertyChanged = ChangePropertyValue(ItemModel.ExamCentre, value, "ExamCentre")
                If doRaisePropertyChanged Then
                    RaisePropertyChanged("ExamCentre")

                    ' ExamCentre_Visible and the ExamCentreLK companion read this value, so they
                    ' refresh with it; ExamCentre_IsChecked is refreshed by its own setter.
                    RaisePropertyChanged("ExamCentre_Visible")
                    RaisePropertyChanged("ExamCentre_ExamCentreLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ExamCentre", originalValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Nothing when no centre is set, which ExamCentre_IsChecked reports as
                    ' unchecked.
                    If ItemModel.ExamCentre.HasValue Then
                        Return ItemModel.ExamCentre
                    Else
                        Return Nothing
                    End If
                ElseIf LKExamSessionApplicantViewModel IsNot Nothing Then
                    Return LKExamSessionApplicantViewModel.GetValue(Of System.Guid?)("ExamCentre")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ExamCentre_Label As String
        Get
            Dim lblValue As String = ""
            ' Falls back to the language key "ExamCentre" with default "Exam Centre"; this text is
            ' also used as the title of the message in ExamCentre_IsChecked.
            If Not UserGetLabelDsc("ExamCentre", lblValue) Then
                lblValue = XperiosLanguage.GetLanguageString("ExamCentre", "Exam Centre")
            End If
            Return lblValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of ExamCentre: checked means a centre is set. Unchecking clears the centre,
    ''' and checking picks the first available exam board centre when one exists.
    ''' </summary>
    Public Property ExamCentre_IsChecked As Boolean
        Set(value As Boolean)
            ' Captures the checked state before any change, so PropertyModified reports the
            ' previous Boolean.
            Dim hasValue = ExamCentre.HasValue
            If value = False Then
                ' Clearing goes through the ExamCentre setter, so its notifications and dirty
                ' flags apply.
                ExamCentre = Nothing
            ElseIf AvailableExamBoardCentreLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ExamCentre_Label, "No 'Exam Board Centres' found. Please close this form and define at least one 'Exam Board Centre' in order to select this option")
            Else
                ' The first entry of AvailableExamBoardCentreLK becomes the default selection
                ' through ExamCentre_ExamBoardCentreLK, and that property's binding is then
                ' refreshed.
                ExamCentre_ExamBoardCentreLK = AvailableExamBoardCentreLK(0)
                RaisePropertyChanged("ExamCentre_ExamBoardCentreLK")
            End If
            ' Raised on every path, including the failed one, so a binding that just ticked the
            ' box re-reads the real state from ExamCentre.HasValue.
            RaisePropertyChanged("ExamCentre_IsChecked")
            RaisePropertyChanged("ExamCentre_Visible")
            ' Reported under the name "ExamCentre_IsChecked" with the earlier HasValue as its
            ' original value, separately from any report made by the ExamCentre setter.
            Me.PropertyModified("ExamCentre_IsChecked", hasValue, True)
        End Set
        Get
            Return ExamCentre.HasValue
        End Get
    End Property

    ''' <summary>
    ''' Same decision order as CertificateCost_Visible: the user-code result first, then the
    ''' ViewMode rule.
    ''' </summary>
    Public ReadOnly Property ExamCentre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamCentre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 the field is hidden while no centre is set and shown once one
                    ' is; every other ViewMode shows it.
                    If ViewMode = 0 Then
                        If Not ExamCentre.HasValue Then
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

    Public ReadOnly Property ExamCentre_ToolTip As String
        Get
            ' User tooltip first, otherwise "Enter Exam Centre" from the language key
            ' "ExamCentre_ToolTip".
            Dim toolTipValue As String = UserDefinedToolTip("ExamCentre")
            If toolTipValue = "" Then toolTipValue = XperiosLanguage.GetLanguageString("ExamCentre_ToolTip", "Enter Exam Centre")
            Return toolTipValue
        End Get
    End Property

End Class
