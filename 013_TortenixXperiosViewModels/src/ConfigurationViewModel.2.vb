' Exposes the fields of one configuration record to a bound view as properties over ItemModel.
' Each option enum gets a list of its pairs sorted by display text, plus a Selected property that
' maps a chosen pair to and from the stored integer. Each field setter writes through
' ChangePropertyValue, raises PropertyChanged for itself and any derived text, and reports the old
' value to PropertyModified. Label, format, visibility and tooltip properties first ask the
' user-override hooks and only then fall back to built-in defaults or language strings. In design
' mode every getter returns a fixed placeholder instead of touching ItemModel.
Imports Tortenix.Xperios.Core

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' The pairs from CoreFunctions.GetEnumList are ordered by their text, not by enum value, so a
    ''' dropdown lists them alphabetically. OrderBy is deferred, so each enumeration of this
    ''' property reruns the list and the sort.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceTypeCategoryGroupEnums As IEnumerable(Of KeyValuePair(Of Models.ConfigurationModel.PupilConsent2ServiceTypeCategoryGroupEnum, [String]))
        Get
            Return CoreFunctions.GetEnumList(Of Models.ConfigurationModel.PupilConsent2ServiceTypeCategoryGroupEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Bridges a dropdown's pair to the stored PupilConsent2ServiceTypeCategoryGroup value, so the
    ''' view binds to pairs while the model keeps the plain value.
    ''' </summary>
    Public Property SelectedPupilConsent2ServiceTypeCategoryGroup As KeyValuePair(Of Models.ConfigurationModel.PupilConsent2ServiceTypeCategoryGroupEnum, [String])
        Get
            ' Finds the pair whose key equals the stored value. When none matches, FirstOrDefault
            ' yields a default pair, with the enum's zero value as key and Nothing as text.
            Return PupilConsent2ServiceTypeCategoryGroupEnums.Where(Function(x) x.Key = PupilConsent2ServiceTypeCategoryGroup).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of Models.ConfigurationModel.PupilConsent2ServiceTypeCategoryGroupEnum, [String]))
            ' Only the key is kept. For example, picking a pair whose key is 3 stores 3 and drops
            ' the display text.
            PupilConsent2ServiceTypeCategoryGroup = CType(value.Key, Integer)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the consent 2 list: the pairs are sorted by display text and rebuilt on each
    ''' enumeration.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceTypeCategoryGroupEnums As IEnumerable(Of KeyValuePair(Of Models.ConfigurationModel.PupilConsent3ServiceTypeCategoryGroupEnum, [String]))
        Get
            Return CoreFunctions.GetEnumList(Of Models.ConfigurationModel.PupilConsent3ServiceTypeCategoryGroupEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Maps between the chosen pair and the stored PupilConsent3ServiceTypeCategoryGroup value in
    ''' the same way as the consent 2 selection.
    ''' </summary>
    Public Property SelectedPupilConsent3ServiceTypeCategoryGroup As KeyValuePair(Of Models.ConfigurationModel.PupilConsent3ServiceTypeCategoryGroupEnum, [String])
        Get
            Return PupilConsent3ServiceTypeCategoryGroupEnums.Where(Function(x) x.Key = PupilConsent3ServiceTypeCategoryGroup).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of Models.ConfigurationModel.PupilConsent3ServiceTypeCategoryGroupEnum, [String]))
            PupilConsent3ServiceTypeCategoryGroup = CType(value.Key, Integer)
        End Set
    End Property

    ''' <summary>
    ''' Sorted by display text, like the other consent lists.
    ''' </summary>
    Public ReadOnly Property PupilConsent4ServiceTypeCategoryGroupEnums As IEnumerable(Of KeyValuePair(Of Models.ConfigurationModel.PupilConsent4ServiceTypeCategoryGroupEnum, [String]))
        Get
            Return CoreFunctions.GetEnumList(Of Models.ConfigurationModel.PupilConsent4ServiceTypeCategoryGroupEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Getter and setter work in the same way as the other consent selections, applied to
    ''' PupilConsent4ServiceTypeCategoryGroup.
    ''' </summary>
    Public Property SelectedPupilConsent4ServiceTypeCategoryGroup As KeyValuePair(Of Models.ConfigurationModel.PupilConsent4ServiceTypeCategoryGroupEnum, [String])
        Get
            Return PupilConsent4ServiceTypeCategoryGroupEnums.Where(Function(x) x.Key = PupilConsent4ServiceTypeCategoryGroup).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of Models.ConfigurationModel.PupilConsent4ServiceTypeCategoryGroupEnum, [String]))
            PupilConsent4ServiceTypeCategoryGroup = CType(value.Key, Integer)
        End Set
    End Property

    ''' <summary>
    ''' Sorted by display text, like the other consent lists.
    ''' </summary>
    Public ReadOnly Property PupilConsent5ServiceTypeCategoryGroupEnums As IEnumerable(Of KeyValuePair(Of Models.ConfigurationModel.PupilConsent5ServiceTypeCategoryGroupEnum, [String]))
        Get
            Return CoreFunctions.GetEnumList(Of Models.ConfigurationModel.PupilConsent5ServiceTypeCategoryGroupEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Getter and setter work in the same way as the other consent selections, applied to
    ''' PupilConsent5ServiceTypeCategoryGroup.
    ''' </summary>
    Public Property SelectedPupilConsent5ServiceTypeCategoryGroup As KeyValuePair(Of Models.ConfigurationModel.PupilConsent5ServiceTypeCategoryGroupEnum, [String])
        Get
            Return PupilConsent5ServiceTypeCategoryGroupEnums.Where(Function(x) x.Key = PupilConsent5ServiceTypeCategoryGroup).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of Models.ConfigurationModel.PupilConsent5ServiceTypeCategoryGroupEnum, [String]))
            PupilConsent5ServiceTypeCategoryGroup = CType(value.Key, Integer)
        End Set
    End Property

    ''' <summary>
    ''' Sorted by display text, like the other consent lists.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceTypeCategoryGroupEnums As IEnumerable(Of KeyValuePair(Of Models.ConfigurationModel.PupilConsent6ServiceTypeCategoryGroupEnum, [String]))
        Get
            Return CoreFunctions.GetEnumList(Of Models.ConfigurationModel.PupilConsent6ServiceTypeCategoryGroupEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    ''' <summary>
    ''' Getter and setter work in the same way as the other consent selections, applied to
    ''' PupilConsent6ServiceTypeCategoryGroup.
    ''' </summary>
    Public Property SelectedPupilConsent6ServiceTypeCategoryGroup As KeyValuePair(Of Models.ConfigurationModel.PupilConsent6ServiceTypeCategoryGroupEnum, [String])
        Get
            Return PupilConsent6ServiceTypeCategoryGroupEnums.Where(Function(x) x.Key = PupilConsent6ServiceTypeCategoryGroup).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of Models.ConfigurationModel.PupilConsent6ServiceTypeCategoryGroupEnum, [String]))
            PupilConsent6ServiceTypeCategoryGroup = CType(value.Key, Integer)
        End Set
    End Property

    ''' <summary>
    ''' Payment allocation choices, sorted by display text for the dropdown.
    ''' </summary>
    Public ReadOnly Property AllocatePaymentsOptionEnums As IEnumerable(Of KeyValuePair(Of Models.ConfigurationModel.AllocatePaymentsOptionEnum, [String]))
        Get
            Return CoreFunctions.GetEnumList(Of Models.ConfigurationModel.AllocatePaymentsOptionEnum)().OrderBy(Function(x) x.Value)
        End Get
    End Property

    Public Property SelectedAllocatePaymentsOption As KeyValuePair(Of Models.ConfigurationModel.AllocatePaymentsOptionEnum, [String])
        Get
            ' The enum key is cast to Integer because AllocatePaymentsOption holds a nullable
            ' Integer. A stored value that matches no enum member gives the default pair.
            Return AllocatePaymentsOptionEnums.Where(Function(x) CType(x.Key, Integer) = AllocatePaymentsOption).FirstOrDefault()
        End Get
        Set(value As KeyValuePair(Of Models.ConfigurationModel.AllocatePaymentsOptionEnum, [String]))
            ' Goes through the AllocatePaymentsOption setter, so its null guard, change
            ' notifications and modification tracking all apply to a dropdown pick.
            AllocatePaymentsOption = CType(value.Key, Integer)
        End Set
    End Property

    ''' <summary>
    ''' Read-only display text for the payment allocation option. A user-supplied format wins;
    ''' otherwise only the two known enum values map to fixed English text.
    ''' </summary>
    Public ReadOnly Property AllocatePaymentsOption_Formatted As String
        Get
            Dim s As String = ""
            ' The Then branch is empty on purpose. When the hook reports True, whatever s holds
            ' after the call is returned as is.
            If UserGetFormattedValue("AllocatePaymentsOption", s) Then
            Else
                ' An option that is Nothing, or any value other than these two, ends up as an
                ' empty string.
                If (AllocatePaymentsOption = Models.ConfigurationModel.AllocatePaymentsOptionEnum.CombineInvoicesOntoSinglePaymentSchedule) Then
                    s = "Combine Invoices onto single Payment Schedule"
                ElseIf (AllocatePaymentsOption = Models.ConfigurationModel.AllocatePaymentsOptionEnum.PaymentScheduleperInvoice) Then
                    s = "Payment Schedule Per Invoice"
                Else
                    s = ""
                End If
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Nullable view of the model's integer field. Design mode shows 1, and with no ItemModel
    ''' loaded the getter returns Nothing.
    ''' </summary>
    <VSEditor("tblConfiguration", "AllocatePaymentsOption")>
    Public Property AllocatePaymentsOption As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return CType(1, Integer?)
            If ItemModel Is Nothing Then Return Nothing
            Return CType(ItemModel.AllocatePaymentsOption, Integer?)
        End Get
        Set(value As Integer?)
            ' Assigning Nothing, or assigning while no ItemModel is loaded, does nothing at all.
            ' The stored option therefore can't be cleared through this setter.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue is given the model's field and
                ' the new value, so PropertyModified still gets the value from before the change.
                Dim _oldValue As Integer? = CType(ItemModel.AllocatePaymentsOption, Integer?)
                If (ChangePropertyValue(Of Integer)(ItemModel.AllocatePaymentsOption, CType(value.Value, Integer), "AllocatePaymentsOption")) Then
                    RaisePropertyChanged("AllocatePaymentsOption")
                    ' The formatted text is derived from this option, so it is refreshed too.
                    ' Otherwise a bound label would keep showing the old description.
                    RaisePropertyChanged("AllocatePaymentsOption_Formatted")
                End If
                ' This runs whether or not ChangePropertyValue reported a change, so assigning the
                ' same value is still reported as a modification.
                Me.PropertyModified("AllocatePaymentsOption", _oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the field. A user-defined label wins; otherwise the language string keyed
    ''' "AllocatePaymentsOption" is used, with the English text as fallback.
    ''' </summary>
    Public ReadOnly Property AllocatePaymentsOption_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AllocatePaymentsOption", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("AllocatePaymentsOption", "Allocate Payments Option")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Text field capped at 50 characters by the editor attribute. The getter follows the same
    ''' design-mode and no-model rules as the other fields.
    ''' </summary>
    <VSEditor("tblConfiguration", "AdditionalAdultContactDsc", MaxLength:=50)>
    Public Property AdditionalAdultContactDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AdditionalAdultContactDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AdditionalAdultContactDsc
        End Get
        Set(value As String)
            ' A Nothing value is ignored, but an empty string is written, so clearing the field
            ' from the view means assigning "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim _oldValue As String = ItemModel.AdditionalAdultContactDsc
                If (ChangePropertyValue(Of String)(ItemModel.AdditionalAdultContactDsc, value, "AdditionalAdultContactDsc")) Then
                    RaisePropertyChanged("AdditionalAdultContactDsc")
                End If
                ' The old text goes to PropertyModified even when the value did not change.
                Me.PropertyModified("AdditionalAdultContactDsc", _oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the field: a user override first, otherwise a language lookup with the English
    ''' default.
    ''' </summary>
    Public ReadOnly Property AdditionalAdultContactDsc_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AdditionalAdultContactDsc", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("AdditionalAdultContactDsc", "Additional Adult Contact")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' A Hide or Show override from user code decides outright. With no override, a record-less
    ''' view hides the field only when it is empty, and every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property AdditionalAdultContactDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalAdultContactDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.NoRecordSelected
                            ' VB string equality treats Nothing as "", so a Nothing value also
                            ' hides the field here.
                            If (AdditionalAdultContactDsc = "") Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the visibility check returns a value outside the three handled
            ' cases, which then hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins when it is non-empty. Otherwise the "_ToolTip" language key is
    ''' used, with its English fallback.
    ''' </summary>
    Public ReadOnly Property AdditionalAdultContactDsc_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("AdditionalAdultContactDsc")
            If (s = "") Then s = XperiosLanguage.GetLanguageString("AdditionalAdultContactDsc_ToolTip", "Enter Additional Adult Contact")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Same get and set rules as the other text fields, with a 50-character editor limit.
    ''' </summary>
    <VSEditor("tblConfiguration", "AddressLine1", MaxLength:=50)>
    Public Property AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AddressLine1
        End Get
        Set(value As String)
            ' A Nothing value is skipped, so this setter can't null the address.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim _oldValue As String = ItemModel.AddressLine1
                If (ChangePropertyValue(Of String)(ItemModel.AddressLine1, value, "AddressLine1")) Then
                    RaisePropertyChanged("AddressLine1")
                End If
                Me.PropertyModified("AddressLine1", _oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User label first, otherwise a language lookup keyed by the field name.
    ''' </summary>
    Public ReadOnly Property AddressLine1_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AddressLine1", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The empty-check rule applies when no record is selected: with no user override, a blank line
    ''' is hidden there and shown in every other mode.
    ''' </summary>
    Public ReadOnly Property AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.NoRecordSelected
                            If (AddressLine1 = "") Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language string when the user tooltip is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property AddressLine1_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("AddressLine1")
            If (s = "") Then s = XperiosLanguage.GetLanguageString("AddressLine1_ToolTip", "Enter Address Line 1")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Follows the AddressLine1 pattern: 50-character limit, placeholder text in design mode,
    ''' Nothing when no model is loaded.
    ''' </summary>
    <VSEditor("tblConfiguration", "AddressLine2", MaxLength:=50)>
    Public Property AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AddressLine2
        End Get
        Set(value As String)
            ' Same guard as the other text setters: a Nothing value or a missing model leaves the
            ' model untouched.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim _oldValue As String = ItemModel.AddressLine2
                If (ChangePropertyValue(Of String)(ItemModel.AddressLine2, value, "AddressLine2")) Then
                    RaisePropertyChanged("AddressLine2")
                End If
                Me.PropertyModified("AddressLine2", _oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption resolved from a user override first, then from the language string.
    ''' </summary>
    Public ReadOnly Property AddressLine2_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AddressLine2", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hidden in a record-less view only when blank and no user override applies.
    ''' </summary>
    Public ReadOnly Property AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.NoRecordSelected
                            If (AddressLine2 = "") Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip resolved from the user override first, then from the language fallback.
    ''' </summary>
    Public ReadOnly Property AddressLine2_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("AddressLine2")
            If (s = "") Then s = XperiosLanguage.GetLanguageString("AddressLine2_ToolTip", "Enter Address Line 2")
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Byte-valued field, so it can't be null. Returning Nothing from the getter yields 0 when no
    ''' ItemModel is loaded, and design mode shows 1.
    ''' </summary>
    <VSEditor("tblConfiguration", "AdultAge")>
    Public Property AdultAge() As [Byte]
        Get
            If Bootstrapper.IsDesignMode Then Return CByte(1)
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AdultAge
        End Get
        Set(value As [Byte])
            ' Unlike the nullable and string setters, there is no value guard: any Byte, 0
            ' included, is written whenever a model is loaded.
            If ItemModel IsNot Nothing Then
                Dim _oldValue1 As [Byte] = ItemModel.AdultAge

                If (ChangePropertyValue(Of [Byte])(ItemModel.AdultAge, value, "AdultAge")) Then
                    RaisePropertyChanged("AdultAge")
                End If
                ' Reported as modified even when the age is unchanged.
                Me.PropertyModified("AdultAge", _oldValue1, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the age field: a user override first, otherwise the language string.
    ''' </summary>
    Public ReadOnly Property AdultAge_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AdultAge", s) Then
            Else
                s = XperiosLanguage.GetLanguageString("AdultAge", "Adult Age")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Without a user override the field is always shown. A Byte has no empty state to hide on, so
    ''' both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property AdultAge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdultAge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.NoRecordSelected
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The user tooltip is used when it is non-empty; otherwise the "AdultAge_ToolTip" language
    ''' string is used.
    ''' </summary>
    Public ReadOnly Property AdultAge_ToolTip() As String
        Get
            Dim s As String = UserDefinedToolTip("AdultAge")
            If (s = "") Then s = XperiosLanguage.GetLanguageString("AdultAge_ToolTip", "Enter Adult Age")
            Return s
        End Get
    End Property

End Class
