' Exposes one payment schedule record to a bound UI. Each field property reads from the
' PaymentScheduleModel in ItemModel when one is set, otherwise falls back to
' LKPaymentScheduleViewModel by field name, and returns fixed placeholder values in design mode.
' Setters write through ChangePropertyValue, raise change notifications for the field and its
' dependent display properties, flag the model, this view model and (when attached) the parent
' collection as modified, and finally report the prior value to PropertyModified. Companion
' _Label, _Visible and _ToolTip properties consult user-customisation hooks first and only then
' fall back to language strings or view-mode rules. Setters do nothing while ItemModel is Nothing,
' so a model must be assigned before edits take effect.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class PaymentScheduleViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private m_AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private _InvoicesForPaymentScheduleLoaded As Boolean
    Private m_PaymentScheduleLineViewModelCollection As PaymentScheduleLineViewModelCollection

    ''' <summary>
    ''' Builds the key/description pairs for the invoice type enum through CoreFunctions.GetEnumList
    ''' and sorts them by description text, not by enum value, so a bound list shows them
    ''' alphabetically. The list is rebuilt on every read.
    ''' </summary>
    Public ReadOnly Property InvoiceTypeEnums() As IEnumerable(Of KeyValuePair(Of Models.PaymentScheduleModel.InvoiceTypeEnum, String))
        Get
            Dim Res As List(Of KeyValuePair(Of Models.PaymentScheduleModel.InvoiceTypeEnum, String)) = CoreFunctions.GetEnumList(Of Models.PaymentScheduleModel.InvoiceTypeEnum)()
            Return Res.OrderBy(Function(x) x.Value)
        End Get
    End Property
    ''' <summary>
    ''' Looks up the pair whose key equals the current InvoiceType. When no pair matches,
    ''' FirstOrDefault returns a default KeyValuePair instead of throwing, so callers must tolerate
    ''' a pair whose description is Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedInvoiceType As KeyValuePair(Of Models.PaymentScheduleModel.InvoiceTypeEnum, String)
        Get
            Return InvoiceTypeEnums.Where(Function(x) x.Key = Me.InvoiceType).FirstOrDefault
        End Get
    End Property
#Region "New"
    ''' <summary>
    ''' Setters use this collection to mark the whole list dirty, and they touch it only when the
    ''' item is Attached.
    ''' </summary>
    Public ReadOnly Property ParentCollection As PaymentScheduleViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property
    ''' <summary>
    ''' Typed view over ItemModelBase. The CType cast fails if the base holds a model of another
    ''' type; Nothing passes through as Nothing. Every field getter and setter below checks this
    ''' value before using it.
    ''' </summary>
    Public Property ItemModel As Models.PaymentScheduleModel
        Get
            Return CType(ItemModelBase, Models.PaymentScheduleModel)
        End Get
        Set(value As Models.PaymentScheduleModel)
            ItemModelBase = value
        End Set
    End Property

#End Region
#Region "AcademicYear"
    ''' <summary>
    ''' The attribute ties the property to the AcademicYear field of tblPaymentSchedule.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "AcademicYear")>
    Public Property AcademicYear() As Guid
        Get

            ' In design mode the getter returns a fixed value so a designer can render the view
            ' without a model or lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")


            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            End If



            ' With no model assigned, the value comes from the lookup view model under the field
            ' name. The null-conditional call avoids an exception when no lookup view model
            ' exists.
            Return Me.LKPaymentScheduleViewModel?.GetValue(Of Guid)("AcademicYear")

        End Get
        Set(ByVal value As Guid)

            'Update the data model
            If ItemModel Is Nothing Then Exit Property
            ' The prior value is captured before ChangePropertyValue runs, so PropertyModified at
            ' the end of the setter can be given what the field held before the edit.
            Dim ModelOriginalValue As Guid = ItemModel.AcademicYear

            ' ChangePropertyValue returns True only when it actually changed the field.
            ' Notifications for the raw value and for the AcademicYear_AcademicYearLK selector are
            ' raised only in that case.
            If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then

                RaisePropertyChanged("AcademicYear")
                RaisePropertyChanged("AcademicYear_AcademicYearLK")

            End If

            ' This runs whether or not ChangePropertyValue reported a change, so any assignment
            ' through the setter marks the model and this view model as modified.
            ItemModel.MarkAsModified()
            ' A detached item leaves the parent collection's Modified flag alone; only an attached
            ' item propagates its dirty state upward.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            ' The field name, the captured original value and True are handed to PropertyModified
            ' after all flags are set, so that hook sees the model already updated.
            Me.PropertyModified(Of Guid)("AcademicYear", ModelOriginalValue, True)

        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc fills Res and returns True when a user-defined label exists. Otherwise the
    ''' localised string for the key is used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim Res As String = ""
            If UserGetLabelDsc("AcademicYear", Res) = False Then
                Res = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return Res

        End Get
    End Property

    ''' <summary>
    ''' A user visibility rule wins: Hide gives False and Show gives True. With Notspecified, the
    ''' view mode decides, and for this field every mode shows it. The final Return False is reached
    ''' only for an enum value outside the three handled cases.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get

            Dim HC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AcademicYear")
            Select Case HC
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else : Return True
                    End Select


            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' An empty user-defined tooltip counts as no override and falls back to the localised text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            Dim Res As String = UserDefinedToolTip("AcademicYear")
            If Res = "" Then Res = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            Return Res
        End Get
    End Property
#End Region
#Region "AcademicYearTerm"
    <VSEditor("tblPaymentSchedule", "AcademicYearTerm")>
    Public Property AcademicYearTerm() As Guid?
        Get
            ' AcademicYearTerm is nullable, and Nothing means no term is chosen.
            ' AcademicYearTerm_IsChecked and AcademicYearTerm_Visible both depend on that.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.AcademicYearTerm
            Return Me.LKPaymentScheduleViewModel?.GetValue(Of Guid?)("AcademicYearTerm")
        End Get
        Set(ByVal value As Guid?)

            'Update the data model
            If ItemModel Is Nothing Then Exit Property
            Dim ModelOriginalValue As Guid? = ItemModel.AcademicYearTerm

            If ChangePropertyValue(ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
                RaisePropertyChanged("AcademicYearTerm")
                ' AcademicYearTerm_Visible depends on whether a term is set in Update mode, so it
                ' is refreshed together with the value and its lookup selector.
                RaisePropertyChanged("AcademicYearTerm_Visible")
                RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified(Of Guid?)("AcademicYearTerm", ModelOriginalValue, True)

        End Set
    End Property
    Public ReadOnly Property AcademicYearTerm_Label() As String
        Get
            Dim Res As String = ""
            If UserGetLabelDsc("AcademicYearTerm", Res) = False Then
                Res = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return Res

        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the optional term: checked means a term value exists.
    ''' </summary>
    Public Property AcademicYearTerm_IsChecked() As Boolean
        Get
            Return AcademicYearTerm.HasValue
        End Get
        Set(ByVal value As Boolean)

            ' The prior checked state is captured before any change, for the PropertyModified call
            ' at the end.
            Dim OriginalValue As Boolean = AcademicYearTerm.HasValue
            If value = True Then

                ' Checking the box with no terms available shows a message and leaves the term
                ' unset. Because the notifications below still fire, the bound checkbox re-reads
                ' the getter and falls back to unchecked.
                If AvailableAcademicYearTermLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & AcademicYearTerm_Label,
                                        "No 'Academic Year Terms' found. Please close this form and define at least one 'Academic Year Term' in order to select this option")

                Else
                    ' Checking the box selects the first available term through the lookup
                    ' property. For example, with three terms available, the first in
                    ' AvailableAcademicYearTermLK becomes the selection.
                    AcademicYearTerm_AcademicYearTermLK = AvailableAcademicYearTermLK(0)
                    RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
                End If

            Else
                ' Unchecking clears the term through the AcademicYearTerm setter, so the usual
                ' notifications and modified flags come from that path.
                AcademicYearTerm = Nothing 'This should automatically set the LK property too
            End If

            ' These notifications run in every branch, including the no-terms case, so checkbox
            ' and visibility bindings always re-evaluate.
            RaisePropertyChanged("AcademicYearTerm_IsChecked")
            RaisePropertyChanged("AcademicYearTerm_Visible")
            PropertyModified(Of Boolean)("AcademicYearTerm_IsChecked", OriginalValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Same user-rule precedence as the other fields, but Update mode adds a value-dependent rule
    ''' for the term.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible() As Boolean
        Get


            Dim HC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AcademicYearTerm")
            Select Case HC
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update
                            ' In Update mode the term row is hidden when no term is set. For
                            ' example, an existing schedule saved without a term shows no term
                            ' field when opened for update, while any other view mode shows it
                            ' regardless.
                            If AcademicYearTerm Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select


            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_ToolTip() As String
        Get
            Dim Res As String = UserDefinedToolTip("AcademicYearTerm")
            If Res = "" Then Res = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
            Return Res
        End Get
    End Property
#End Region
#Region "AvailableAcademicYearTermLK"
#End Region
#Region "CardAttached"
    ''' <summary>
    ''' The attribute ties the property to the CardAttached field of tblPaymentSchedule.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "CardAttached")>
    Public Property CardAttached() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.CardAttached
            Return Me.LKPaymentScheduleViewModel?.GetValue(Of Boolean)("CardAttached")
        End Get
        Set(ByVal value As Boolean)

            'Update the data model
            If ItemModel Is Nothing Then Exit Property
            Dim ModelOriginalValue As Boolean = ItemModel.CardAttached

            ' Only the CardAttached notification is raised here; no other property in this file
            ' depends on this flag.
            If ChangePropertyValue(ItemModel.CardAttached, value, "CardAttached") Then

                RaisePropertyChanged("CardAttached")

            End If

            ' As with the other fields, the dirty flags are set even when the value was unchanged.
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified(Of Boolean)("CardAttached", ModelOriginalValue, True)

        End Set
    End Property
    Public ReadOnly Property CardAttached_Label() As String
        Get
            Dim Res As String = ""
            If UserGetLabelDsc("CardAttached", Res) = False Then
                Res = XperiosLanguage.GetLanguageString("CardAttached", "Card Attached")
            End If
            Return Res

        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode unless a user rule says otherwise.
    ''' </summary>
    Public ReadOnly Property CardAttached_Visible() As Boolean
        Get

            Dim HC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CardAttached")
            Select Case HC
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else : Return True
                    End Select


            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property CardAttached_ToolTip() As String
        Get
            Dim Res As String = UserDefinedToolTip("CardAttached")
            If Res = "" Then Res = XperiosLanguage.GetLanguageString("CardAttached_ToolTip", "Enter Card Attached")
            Return Res
        End Get
    End Property
#End Region
#Region "CardTransRef"
    ''' <summary>
    ''' The attribute ties the property to the CardTransRef field with a MaxLength of 100.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "CardTransRef", MaxLength:=100)>
    Public Property CardTransRef() As String
        Get
            ' Design-mode placeholder text lets the designer show a non-empty value.
            If Bootstrapper.IsDesignMode Then Return "(CardTransRef Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.CardTransRef
            Return Me.LKPaymentScheduleViewModel?.GetValue(Of String)("CardTransRef")
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored entirely: no change, no notification and no modified
            ' flag. An empty string, by contrast, goes through the normal update path.
            If value Is Nothing Then Exit Property
            'Update the data model
            If ItemModel Is Nothing Then Exit Property
            Dim ModelOriginalValue As String = ItemModel.CardTransRef

            ' ChangePropertyValue decides whether a real change occurred, and only a real change
            ' raises CardTransRef.
            If ChangePropertyValue(ItemModel.CardTransRef, value, "CardTransRef") Then

                RaisePropertyChanged("CardTransRef")

            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified(Of String)("CardTransRef", ModelOriginalValue, True)

        End Set
    End Property
    Public ReadOnly Property CardTransRef_Label() As String
        Get
            Dim Res As String = ""
            If UserGetLabelDsc("CardTransRef", Res) = False Then
                Res = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
            End If
            Return Res

        End Get
    End Property

    Public ReadOnly Property CardTransRef_Visible() As Boolean
        Get

            ' Follows the same user-rule, then view-mode precedence as the other _Visible
            ' properties.
            Dim HC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CardTransRef")
            Select Case HC
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update
                            ' VB string equality treats Nothing as equal to "", so in Update mode
                            ' both a missing and an empty reference hide the field. In other modes
                            ' it is always shown.
                            If CardTransRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select


            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property CardTransRef_ToolTip() As String
        Get
            Dim Res As String = UserDefinedToolTip("CardTransRef")
            If Res = "" Then Res = XperiosLanguage.GetLanguageString("CardTransRef_ToolTip", "Enter Card Trans Ref")
            Return Res
        End Get
    End Property
#End Region
#Region "CardType"
    ''' <summary>
    ''' The attribute ties the property to the CardType field with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "CardType", MaxLength:=50)>
    Public Property CardType() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CardType Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.CardType
            Return Me.LKPaymentScheduleViewModel?.GetValue(Of String)("CardType")
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, as in the other string setters, so a binding that pushes Nothing
            ' cannot clear the field or mark the record dirty.
            If value Is Nothing Then Exit Property
            'Update the data model
            If ItemModel Is Nothing Then Exit Property
            Dim ModelOriginalValue As String = ItemModel.CardType

            If ChangePropertyValue(ItemModel.CardType, value, "CardType") Then

                RaisePropertyChanged("CardType")

            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified(Of String)("CardType", ModelOriginalValue, True)

        End Set
    End Property
    Public ReadOnly Property CardType_Label() As String
        Get
            Dim Res As String = ""
            If UserGetLabelDsc("CardType", Res) = False Then
                Res = XperiosLanguage.GetLanguageString("CardType", "Card Type")
            End If
            Return Res

        End Get
    End Property

    Public ReadOnly Property CardType_Visible() As Boolean
        Get

            Dim HC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CardType")
            Select Case HC
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update
                            ' In Update mode a blank or Nothing card type hides the field. For
                            ' example, a schedule with no card type recorded shows no card type
                            ' field when opened for update.
                            If CardType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select


            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property CardType_ToolTip() As String
        Get
            Dim Res As String = UserDefinedToolTip("CardType")
            If Res = "" Then Res = XperiosLanguage.GetLanguageString("CardType_ToolTip", "Enter Card Type")
            Return Res
        End Get
    End Property
#End Region
#Region "CustomerRef"
    ''' <summary>
    ''' The attribute ties the property to the CustomerRef field with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "CustomerRef", MaxLength:=50)>
    Public Property CustomerRef() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CustomerRef Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.CustomerRef
            Return Me.LKPaymentScheduleViewModel?.GetValue(Of String)("CustomerRef")
        End Get
        Set(ByVal value As String)
            ' Assignments of Nothing leave the model untouched and raise nothing.
            If value Is Nothing Then Exit Property
            'Update the data model
            If ItemModel Is Nothing Then Exit Property
            Dim ModelOriginalValue As String = ItemModel.CustomerRef

            ' A real change raises CustomerRef; unchanged values still fall through to the
            ' modified flags below.
            If ChangePropertyValue(ItemModel.CustomerRef, value, "CustomerRef") Then

                RaisePropertyChanged("CustomerRef")

            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified(Of String)("CustomerRef", ModelOriginalValue, True)

        End Set
    End Property
    Public ReadOnly Property CustomerRef_Label() As String
        Get
            Dim Res As String = ""
            If UserGetLabelDsc("CustomerRef", Res) = False Then
                Res = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
            End If
            Return Res

        End Get
    End Property

    Public ReadOnly Property CustomerRef_Visible() As Boolean
        Get

            Dim HC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerRef")
            Select Case HC
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update
                            ' Update mode hides an empty customer reference. Any other view mode
                            ' always shows the field unless a user rule hides it.
                            If CustomerRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select


            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property CustomerRef_ToolTip() As String
        Get
            Dim Res As String = UserDefinedToolTip("CustomerRef")
            If Res = "" Then Res = XperiosLanguage.GetLanguageString("CustomerRef_ToolTip", "Enter Customer Ref")
            Return Res
        End Get
    End Property
#End Region
#Region "Debtor"
    ''' <summary>
    ''' The attribute ties the property to the Debtor field of tblPaymentSchedule.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Debtor")>
    Public Property Debtor() As Guid
        Get

            ' Fixed design-mode value, so the designer does not need a model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")


            If ItemModel IsNot Nothing Then
                Return ItemModel.Debtor
            End If



            ' Without a model, the debtor is read from the lookup view model by field name.
            Return Me.LKPaymentScheduleViewModel?.GetValue(Of Guid)("Debtor")

        End Get
        Set(ByVal value As Guid)

            'Update the data model
            If ItemModel Is Nothing Then Exit Property
            ' The original debtor is captured before the update so PropertyModified can receive
            ' it.
            Dim ModelOriginalValue As Guid = ItemModel.Debtor

            ' A changed debtor also refreshes Debtor_DebtorLK, so a bound debtor selector follows
            ' the new key.
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then

                RaisePropertyChanged("Debtor")
                RaisePropertyChanged("Debtor_DebtorLK")

            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified(Of Guid)("Debtor", ModelOriginalValue, True)

        End Set
    End Property
    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim Res As String = ""
            If UserGetLabelDsc("Debtor", Res) = False Then
                Res = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return Res

        End Get
    End Property

    ''' <summary>
    ''' Visible in every view mode unless a user rule hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible() As Boolean
        Get

            Dim HC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Debtor")
            Select Case HC
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case Else : Return True
                    End Select


            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim Res As String = UserDefinedToolTip("Debtor")
            If Res = "" Then Res = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            Return Res
        End Get
    End Property
#End Region
#Region "Expires"
    ''' <summary>
    ''' The attribute ties the property to the Expires field with a MaxLength of 5.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Expires", MaxLength:=5)>
    Public Property Expires() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Expires Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Expires
            Return Me.LKPaymentScheduleViewModel?.GetValue(Of String)("Expires")
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; an empty string is accepted and stored.
            If value Is Nothing Then Exit Property
            'Update the data model
            If ItemModel Is Nothing Then Exit Property
            Dim ModelOriginalValue As String = ItemModel.Expires

            If ChangePropertyValue(ItemModel.Expires, value, "Expires") Then

                RaisePropertyChanged("Expires")

            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified(Of String)("Expires", ModelOriginalValue, True)

        End Set
    End Property
    Public ReadOnly Property Expires_Label() As String
        Get
            Dim Res As String = ""
            If UserGetLabelDsc("Expires", Res) = False Then
                Res = XperiosLanguage.GetLanguageString("Expires", "Expires")
            End If
            Return Res

        End Get
    End Property

    Public ReadOnly Property Expires_Visible() As Boolean
        Get

            Dim HC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Expires")
            Select Case HC
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update
                            ' In Update mode an empty or Nothing expiry hides the field; other
                            ' modes show it.
                            If Expires = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select


            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property Expires_ToolTip() As String
        Get
            Dim Res As String = UserDefinedToolTip("Expires")
            If Res = "" Then Res = XperiosLanguage.GetLanguageString("Expires_ToolTip", "Enter Expires")
            Return Res
        End Get
    End Property
#End Region
#Region "InstallmentOption"
    ''' <summary>
    ''' A user-supplied formatted value wins. Otherwise the one-letter code is mapped to text: "M"
    ''' gives "Payment per Month" and "T" gives "Payment per Term". Nothing, an empty string or any
    ''' other code gives "".
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Formatted() As String
        Get
            Dim Res As String = ""
            If UserGetFormattedValue("InstallmentOption", Res) = False Then
                ' Nothing is handled before the Select Case, so a missing option yields "" without
                ' reaching the code comparison.
                If InstallmentOption Is Nothing Then Return ""
                Select Case InstallmentOption
                    Case "M" : Return "Payment per Month"
                    Case "T" : Return "Payment per Term"
                    Case Else : Return ""
                End Select
            End If
            Return Res
        End Get
    End Property
    ''' <summary>
    ''' The attribute ties the property to the InstallmentOption field with a MaxLength of 1,
    ''' matching the single-letter codes decoded in InstallmentOption_Formatted.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "InstallmentOption", MaxLength:=1)>
    Public Property InstallmentOption() As String
        Get
            ' Design mode returns "M", so the formatted text shows the monthly wording in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return "M"
            If ItemModel IsNot Nothing Then Return ItemModel.InstallmentOption
            Return Me.LKPaymentScheduleViewModel?.GetValue(Of String)("InstallmentOption")
        End Get
        Set(ByVal value As String)
            ' Nothing assignments are ignored, so InstallmentOption_Formatted keeps showing the
            ' last stored option.
            If value Is Nothing Then Exit Property
            'Update the data model
            If ItemModel Is Nothing Then Exit Property
            Dim ModelOriginalValue As String = ItemModel.InstallmentOption

            If ChangePropertyValue(ItemModel.InstallmentOption, value, "InstallmentOption") Then

                RaisePropertyChanged("InstallmentOption")
                ' The formatted text is derived from the code, so it is refreshed together with
                ' it.
                RaisePropertyChanged("InstallmentOption_Formatted")

            End If

            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True

            Me.PropertyModified(Of String)("InstallmentOption", ModelOriginalValue, True)

        End Set
    End Property
    Public ReadOnly Property InstallmentOption_Label() As String
        Get
            Dim Res As String = ""
            If UserGetLabelDsc("InstallmentOption", Res) = False Then
                Res = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return Res

        End Get
    End Property

    Public ReadOnly Property InstallmentOption_Visible() As Boolean
        Get

            Dim HC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("InstallmentOption")
            Select Case HC
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Update
                            ' In Update mode an empty option hides the field. For example, a
                            ' record with InstallmentOption "" is hidden, while one with "T" is
                            ' shown.
                            If InstallmentOption = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select


            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the monthly choice depends only on the user rule, and Notspecified shows it;
    ''' unlike the field-level properties, no view-mode rule applies.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Monthly_Visible() As Boolean
        Get

            Dim HC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("InstallmentOption_Monthly")

            Select Case HC
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the monthly choice, checked under the InstallmentOption_Termly key, so the two
    ''' choices can be hidden independently.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Termly_Visible() As Boolean
        Get

            Dim HC As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("InstallmentOption_Termly")

            Select Case HC
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other tooltips, the fallback text here describes a selection rather than an
    ''' entry, matching the choice between monthly and termly installments.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_ToolTip() As String
        Get
            Dim Res As String = UserDefinedToolTip("InstallmentOption")
            If Res = "" Then Res = XperiosLanguage.GetLanguageString("InstallmentOption_ToolTip", "Select the Payment Installment option")
            Return Res
        End Get
    End Property
#End Region


End Class
