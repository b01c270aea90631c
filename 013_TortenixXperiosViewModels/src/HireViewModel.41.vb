' Exposes hire fields for data binding, each as a value property with a label, a tooltip and, for
' some fields, visibility and formatted text. Every value getter first checks design mode and
' returns a constant there. Otherwise it reads ItemModel when it exists and falls back to asking
' LKHireViewModel by property name. Setters write only through ItemModel: the value goes through
' ChangePropertyValue, change notifications are raised when that call returns True, then
' ItemModel, the parent collection when Attached, and this view model are flagged modified, and
' PropertyModified receives the old value. Labels and tooltips try the user hooks first and fall
' back to XperiosLanguage strings keyed by the property name.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel

#Region "Constructors"


#End Region

#Region "Models"

#Region "Properties"
    ''' <summary>
    ''' The key is a literal rather than NameOf, so it is not checked against any Debtor property at
    ''' compile time.
    ''' </summary>
    Public Overrides ReadOnly Property Debtor_ToolTip() As String
        Get
            ' The user hook is asked first with the bare name. Only when it yields nothing is the
            ' language table consulted, under the key "Debtor_ToolTip" with "Enter Debtor" passed
            ' as the English text.
            Dim ToolTip As String = UserDefinedToolTip("Debtor")
            ' In Visual Basic, comparing a string with "" is also true for Nothing. So a missing
            ' tooltip and an empty user tooltip both fall back to the language string.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Debtor" & "_ToolTip", "Enter Debtor")
            Return ToolTip
        End Get
    End Property




    ''' <summary>
    ''' Unlike most members below, this property is declared here rather than overriding a base
    ''' member. The attribute tags it with "tblHire" and the matching field name.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryOffered")>
    Public Property DeliveryOffered As Boolean
        Get
            ' Design mode returns False before ItemModel or LKHireViewModel is read, so neither
            ' has to exist at that point.
            If Bootstrapper.IsDesignMode Then Return False
            ' With neither ItemModel nor LKHireViewModel present, Nothing gives False for a
            ' Boolean.
            If ItemModel IsNot Nothing Then
                ' ItemModel wins whenever it exists, even if LKHireViewModel is also set. The two
                ' sources are never merged.
                Return ItemModel.DeliveryOffered
            ElseIf LKHireViewModel IsNot Nothing Then
                ' LKHireViewModel is read by the property's own name through NameOf, so renaming
                ' the property also renames the key it looks up.
                Return LKHireViewModel.GetValue(Of Boolean)(NameOf(DeliveryOffered))
            Else : Return Nothing : End If
        End Get
        Set(value As Boolean)
            ' With no ItemModel the assignment is dropped entirely: nothing is stored, no event is
            ' raised, nothing is marked modified, and LKHireViewModel is never written.
            If ItemModel Is Nothing = False Then
                ' The old value is read before ChangePropertyValue is called, so PropertyModified
                ' receives the value from before the assignment. For example, switching True to
                ' False passes True.
                Dim oldvalue As Boolean = ItemModel.DeliveryOffered
                ' Booleans have no formatted counterpart, so only the value itself is raised.
                If ChangePropertyValue(ItemModel.DeliveryOffered, value, NameOf(DeliveryOffered)) Then RaisePropertyChanged(NameOf(DeliveryOffered))
                ' This and the following steps run whether or not ChangePropertyValue reported a
                ' change. Assigning the current value therefore still marks ItemModel, the parent
                ' collection and this object as modified.
                ItemModel.MarkAsModified()
                ' When Attached, ParentCollection must be a ListBaseViewModelCollection(Of
                ' IPupilActivityViewModel). DirectCast throws InvalidCastException for any other
                ' type, before Modified and PropertyModified are reached.
                If Attached = True Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Modified = True
                ' PropertyModified runs last, after every modified flag is set. It receives the
                ' property name, the value captured before the change, and True.
                PropertyModified(NameOf(DeliveryOffered), oldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property DeliveryOffered_Label As String
        Get
            Dim label As String = ""
            ' When UserGetLabelDsc returns True, label is returned as it stands after that call.
            ' Otherwise the language string keyed by the bare name "DeliveryOffered" replaces it,
            ' with "Delivery Offered" as the English text.
            If UserGetLabelDsc(NameOf(DeliveryOffered), label) = False Then label = XperiosLanguage.GetLanguageString(NameOf(DeliveryOffered), "Delivery Offered")
            Return label
        End Get

    End Property

    Public ReadOnly Property DeliveryOffered_Visible As Boolean
        Get
            ' A user-defined Hide or Show is final. Only Notspecified falls through to the
            ' view-mode rule, and any other result hides the field.
            Select Case UserCodeCheckVisibility(NameOf(DeliveryOffered))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every view mode shows this field. A mode-specific rule would go in a Case
                    ' above Case Else, as DeliveryVATValue_Visible does for Edit.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get

    End Property

    Public ReadOnly Property DeliveryOffered_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(DeliveryOffered))
            ' Tooltip keys add the "_ToolTip" suffix, so "DeliveryOffered_ToolTip" never collides
            ' with the label key "DeliveryOffered" in the same language table.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(DeliveryOffered) & "_ToolTip", "Enter Delivery Offered")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' This overrides a base declaration, but the body keeps the same read order as
    ''' DeliveryOffered: design mode, then ItemModel, then LKHireViewModel, then False from Nothing.
    ''' </summary>
    Public Overrides Property DeliveryRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.DeliveryRequired
            ElseIf LKHireViewModel IsNot Nothing Then
                ' The lookup asks for a Boolean, so whatever LKHireViewModel holds under
                ' "DeliveryRequired" comes back as that type.
                Return LKHireViewModel.GetValue(Of Boolean)(NameOf(DeliveryRequired))
            Else : Return Nothing : End If
        End Get
        Set(value As Boolean)
            ' As with DeliveryOffered, a missing ItemModel makes the assignment a no-op.
            If ItemModel Is Nothing = False Then
                Dim oldvalue As Boolean = ItemModel.DeliveryRequired
                ' DeliveryRequired_Visible does not read this value, so only DeliveryRequired
                ' itself is raised.
                If ChangePropertyValue(ItemModel.DeliveryRequired, value, NameOf(DeliveryRequired)) Then RaisePropertyChanged(NameOf(DeliveryRequired))
                ItemModel.MarkAsModified()
                ' The parent collection is flagged before this object's own Modified flag, and
                ' both are set even when the value did not change.
                If Attached = True Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Modified = True
                PropertyModified(NameOf(DeliveryRequired), oldvalue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DeliveryRequired_Label As String
        Get
            Dim label As String = ""
            ' For example, with no user label and no language entry for "DeliveryRequired", the
            ' caption is "Delivery Required".
            If UserGetLabelDsc(NameOf(DeliveryRequired), label) = False Then label = XperiosLanguage.GetLanguageString(NameOf(DeliveryRequired), "Delivery Required")
            Return label
        End Get

    End Property

    Public Overrides ReadOnly Property DeliveryRequired_Visible As Boolean
        Get
            ' This follows the same precedence as DeliveryOffered_Visible: the user override
            ' decides first, and under Notspecified every view mode shows the field.
            Select Case UserCodeCheckVisibility(NameOf(DeliveryRequired))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified.
            Return False
        End Get

    End Property

    Public Overrides ReadOnly Property DeliveryRequired_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(DeliveryRequired))
            ' The language key here is "DeliveryRequired_ToolTip", built from NameOf so that it
            ' follows the property name.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(DeliveryRequired) & "_ToolTip", "Enter Delivery Required")
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property DeliveryVATValue_Formatted() As String
        Get
            ' The text starts empty for the user formatter to fill. The value is read through the
            ' DeliveryVATValue getter, so in design mode the constant 1 is formatted, giving
            ' "£1.00" under en-GB.
            Dim formatted As String = ""
            ' A user formatter that returns True takes precedence. Otherwise {0:c} applies the
            ' current culture's currency symbol, grouping and decimals; for example, 1234.5 gives
            ' "£1,234.50" under en-GB.
            If UserGetFormattedValue(NameOf(DeliveryVATValue), formatted) = False Then formatted = (String.Format("{0:c}", DeliveryVATValue))
            Return formatted
        End Get
    End Property

    <VSEditor("tblHire", "DeliveryVATValue")>
    Public Property DeliveryVATValue As Decimal
        Get
            ' Decimal properties return 1 in design mode, whereas the Boolean properties return
            ' False.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.DeliveryVATValue
            ElseIf LKHireViewModel IsNot Nothing Then
                ' When neither source exists, the Nothing below becomes 0 for a Decimal, which
                ' DeliveryVATValue_Visible treats as a zero VAT amount in Edit mode.
                Return LKHireViewModel.GetValue(Of Decimal)(NameOf(DeliveryVATValue))
            Else : Return Nothing : End If
        End Get
        Set(value As Decimal)
            ' Without ItemModel the value, its formatted text and its visibility all stay as they
            ' were, because no notification is raised.
            If ItemModel Is Nothing = False Then
                Dim oldvalue As Decimal = ItemModel.DeliveryVATValue
                ' When ChangePropertyValue returns False, none of the three notifications below go
                ' out, but the modified flags are still set afterwards.
                If ChangePropertyValue(ItemModel.DeliveryVATValue, value, NameOf(DeliveryVATValue)) Then
                    RaisePropertyChanged(NameOf(DeliveryVATValue))
                    RaisePropertyChanged(NameOf(DeliveryVATValue_Formatted))
                    RaisePropertyChanged(NameOf(DeliveryVATValue_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Modified = True
                PropertyModified(NameOf(DeliveryVATValue), oldvalue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property DeliveryVATValue_Label As String
        Get
            Dim label As String = ""
            ' The fallback caption keeps "VATValue" as one word, matching the property name.
            If UserGetLabelDsc(NameOf(DeliveryVATValue), label) = False Then label = XperiosLanguage.GetLanguageString(NameOf(DeliveryVATValue), "Delivery VATValue")
            Return label
        End Get

    End Property

    Public ReadOnly Property DeliveryVATValue_Visible As Boolean
        Get
            ' The user override is consulted before the zero test, so Hide removes the field even
            ' when a non-zero amount is present.
            Select Case UserCodeCheckVisibility(NameOf(DeliveryVATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.Edit
                            ' In Edit mode a zero VAT amount is hidden unless the user override
                            ' says Show. For example, 0 hides the field and 2.50 shows it. Every
                            ' other view mode shows it. Setting DeliveryVATValue also raises
                            ' DeliveryVATValue_Visible, so bound views re-read this when the value
                            ' changes.
                            If DeliveryVATValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the user check returns something other than the three handled
            ' values. Such a result hides the VAT field in every view mode.
            Return False
        End Get

    End Property

    Public ReadOnly Property DeliveryVATValue_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(DeliveryVATValue))
            ' For example, with no user tooltip and no language entry, this returns "Enter
            ' Delivery VATValue".
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(DeliveryVATValue) & "_ToolTip", "Enter Delivery VATValue")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' This follows the same read order as DeliveryVATValue. With neither ItemModel nor
    ''' LKHireViewModel, Nothing makes the deposit read as 0.
    ''' </summary>
    Public Overrides Property DepositAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.DepositAmt
            ElseIf LKHireViewModel IsNot Nothing Then
                ' The lookup asks for a Decimal under the key "DepositAmt".
                Return LKHireViewModel.GetValue(Of Decimal)(NameOf(DepositAmt))
            Else : Return Nothing : End If
        End Get
        Set(value As Decimal)
            ' Deposits can only be changed through ItemModel. Setting the value with only
            ' LKHireViewModel present has no effect.
            If ItemModel Is Nothing = False Then
                Dim oldvalue As Decimal = ItemModel.DepositAmt
                ' Only the value and its formatted text are notified when DepositAmt changes.
                If ChangePropertyValue(ItemModel.DepositAmt, value, NameOf(DepositAmt)) Then
                    RaisePropertyChanged(NameOf(DepositAmt))
                    RaisePropertyChanged(NameOf(DepositAmt_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Modified = True
                PropertyModified(NameOf(DepositAmt), oldvalue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DepositAmt_Label As String
        Get
            Dim label As String = ""
            ' The English caption keeps the "Amt" abbreviation from the property name.
            If UserGetLabelDsc(NameOf(DepositAmt), label) = False Then label = XperiosLanguage.GetLanguageString(NameOf(DepositAmt), "Deposit Amt")
            Return label
        End Get

    End Property

    Public Overrides ReadOnly Property DepositAmt_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(DepositAmt))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(DepositAmt) & "_ToolTip", "Enter Deposit Amt")
            Return ToolTip
        End Get
    End Property

    Public Overrides Property DepositRequired As Boolean
        Get
            ' Like the other Boolean properties, this returns False in design mode and never reads
            ' a data source then.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.DepositRequired
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Boolean)(NameOf(DepositRequired))
            Else : Return Nothing : End If
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing = False Then
                Dim oldvalue As Boolean = ItemModel.DepositRequired
                ' A single notification is raised, as in the other Boolean setters here.
                If ChangePropertyValue(ItemModel.DepositRequired, value, NameOf(DepositRequired)) Then RaisePropertyChanged(NameOf(DepositRequired))
                ItemModel.MarkAsModified()
                If Attached = True Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Modified = True
                PropertyModified(NameOf(DepositRequired), oldvalue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DepositRequired_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc(NameOf(DepositRequired), label) = False Then label = XperiosLanguage.GetLanguageString(NameOf(DepositRequired), "Deposit Required")
            Return label
        End Get

    End Property

    Public Overrides ReadOnly Property DepositRequired_Visible As Boolean
        Get
            ' The user override comes first, and under Notspecified the field shows in every view
            ' mode.
            Select Case UserCodeCheckVisibility(NameOf(DepositRequired))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only for a visibility result outside the three handled values, which hides
            ' the field.
            Return False
        End Get

    End Property

    Public Overrides ReadOnly Property DepositRequired_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(DepositRequired))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(DepositRequired) & "_ToolTip", "Enter Deposit Required")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Discount is read like the other Decimal fields: 1 in design mode, then ItemModel, then
    ''' LKHireViewModel, else 0.
    ''' </summary>
    Public Overrides Property Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Discount
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Decimal)(NameOf(Discount))
            Else : Return Nothing : End If
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing = False Then
                Dim oldvalue As Decimal = ItemModel.Discount
                ' The formatted companion is raised together with the value, so bound text
                ' reflects the new discount.
                If ChangePropertyValue(ItemModel.Discount, value, NameOf(Discount)) Then
                    RaisePropertyChanged(NameOf(Discount))
                    RaisePropertyChanged(NameOf(Discount_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Modified = True
                ' The old discount captured before the change is what PropertyModified receives.
                ' For example, moving 5 to 7.5 passes 5.
                PropertyModified(NameOf(Discount), oldvalue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Discount_Label As String
        Get
            Dim label As String = ""
            ' With no user label or language entry, the caption is "Discount", the same English
            ' text used for DiscountDsc_Label.
            If UserGetLabelDsc(NameOf(Discount), label) = False Then label = XperiosLanguage.GetLanguageString(NameOf(Discount), "Discount")
            Return label
        End Get

    End Property

    Public Overrides ReadOnly Property Discount_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(Discount))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(Discount) & "_ToolTip", "Enter Discount")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' This follows the same read order and design-mode constant as the other Decimal fields.
    ''' </summary>
    Public Overrides Property DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.DiscountCodeAmt
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Decimal)(NameOf(DiscountCodeAmt))
            Else : Return Nothing : End If
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing = False Then
                Dim oldvalue As Decimal = ItemModel.DiscountCodeAmt
                ' The nested If keeps both notifications conditional on ChangePropertyValue
                ' returning True.
                If ChangePropertyValue(ItemModel.DiscountCodeAmt, value, NameOf(DiscountCodeAmt)) Then
                    RaisePropertyChanged(NameOf(DiscountCodeAmt))
                    ' The formatted name is a string literal rather than NameOf, so renaming that
                    ' property is not checked against this notification at compile time.
                    RaisePropertyChanged("DiscountCodeAmt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Modified = True
                PropertyModified(NameOf(DiscountCodeAmt), oldvalue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim label As String = ""
            ' The English caption is "Discount Code Amt", keeping the abbreviation from the
            ' property name.
            If UserGetLabelDsc(NameOf(DiscountCodeAmt), label) = False Then label = XperiosLanguage.GetLanguageString(NameOf(DiscountCodeAmt), "Discount Code Amt")
            Return label
        End Get

    End Property

    Public Overrides ReadOnly Property DiscountCodeAmt_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(DiscountCodeAmt))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(DiscountCodeAmt) & "_ToolTip", "Enter Discount Code Amt")
            Return ToolTip
        End Get
    End Property

    Public Overrides Property DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' When ItemModel exists but has no DiscountCodeID, the getter leaves the If
                ' without a Return and yields Nothing. LKHireViewModel is only consulted when
                ' there is no ItemModel at all.
                If ItemModel.DiscountCodeID.HasValue Then Return ItemModel.DiscountCodeID
            ElseIf LKHireViewModel IsNot Nothing Then
                ' GetValue is asked for a Guid?, so LKHireViewModel can yield Nothing as well as
                ' an ID.
                Return LKHireViewModel.GetValue(Of Guid?)(NameOf(DiscountCodeID))
            Else : Return Nothing : End If
        End Get
        Set(value As Guid?)
            ' Nothing is a valid assignment here and is passed to ChangePropertyValue like any ID.
            ' This setter has no Nothing guard, unlike DiscountDsc.
            If ItemModel Is Nothing = False Then
                Dim oldvalue As Guid? = ItemModel.DiscountCodeID
                ' The value, its visibility and the lookup companion are notified only when
                ' ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.DiscountCodeID, value, NameOf(DiscountCodeID)) Then
                    RaisePropertyChanged(NameOf(DiscountCodeID))
                    ' DiscountCodeID_Visible and DiscountCodeID_DiscountCodeIDLK are re-raised
                    ' with the ID so that bindings on them re-read their values.
                    RaisePropertyChanged(NameOf(DiscountCodeID_Visible))
                    RaisePropertyChanged(NameOf(DiscountCodeID_DiscountCodeLK))
                End If
                ' Clearing or changing the ID marks the record modified in the same way as the
                ' other fields.
                ItemModel.MarkAsModified()
                If Attached = True Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Modified = True
                PropertyModified(NameOf(DiscountCodeID), oldvalue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim label As String = ""
            ' The English caption keeps "ID" in upper case, matching the property name.
            If UserGetLabelDsc(NameOf(DiscountCodeID), label) = False Then label = XperiosLanguage.GetLanguageString(NameOf(DiscountCodeID), "Discount Code ID")
            Return label
        End Get

    End Property

    Public Overrides ReadOnly Property DiscountCodeID_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(DiscountCodeID))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(DiscountCodeID) & "_ToolTip", "Enter Discount Code ID")
            Return ToolTip
        End Get
    End Property

    Public Overrides Property DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.DiscountDsc
            ElseIf LKHireViewModel IsNot Nothing Then
                ' LKHireViewModel is asked for a String, so the description may come back as
                ' Nothing from either source.
                Return LKHireViewModel.GetValue(Of String)(NameOf(DiscountDsc))
            Else : Return Nothing : End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: the description keeps its old text and nothing
            ' is marked modified. An empty string is stored like any other value.
            If value IsNot Nothing AndAlso ItemModel Is Nothing = False Then
                ' Past the Nothing guard, the flow matches the other setters. For example,
                ' assigning "" over "Spring offer" stores "" and passes "Spring offer" to
                ' PropertyModified.
                Dim oldvalue As String = ItemModel.DiscountDsc
                If ChangePropertyValue(ItemModel.DiscountDsc, value, NameOf(DiscountDsc)) Then RaisePropertyChanged(NameOf(DiscountDsc))
                ItemModel.MarkAsModified()
                If Attached = True Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Modified = True
                ' PropertyModified runs only when the Nothing guard passed, so a Nothing
                ' assignment leaves no trace in it.
                PropertyModified(NameOf(DiscountDsc), oldvalue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DiscountDsc_Label As String
        Get
            Dim label As String = ""
            ' The English caption is "Discount", not "Discount Dsc", so this field and Discount
            ' share a caption unless a user label or language entry tells them apart.
            If UserGetLabelDsc(NameOf(DiscountDsc), label) = False Then label = XperiosLanguage.GetLanguageString(NameOf(DiscountDsc), "Discount")
            Return label
        End Get

    End Property

    Public Overrides ReadOnly Property DiscountDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(DiscountDsc))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(DiscountDsc) & "_ToolTip", "Enter Discount")
            Return ToolTip
        End Get
    End Property

    Public Overrides Property Fee As Decimal
        Get
            ' The fee is read with the same precedence as the other Decimal fields, and 0 results
            ' when no source is present.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Fee
            ElseIf LKHireViewModel IsNot Nothing Then
                Return LKHireViewModel.GetValue(Of Decimal)(NameOf(Fee))
            Else : Return Nothing : End If
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing = False Then
                Dim oldvalue As Decimal = ItemModel.Fee
                ' The value and its formatted text are both raised on a real change.
                If ChangePropertyValue(ItemModel.Fee, value, NameOf(Fee)) Then
                    RaisePropertyChanged(NameOf(Fee))
                    RaisePropertyChanged(NameOf(Fee_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Modified = True
                ' The old fee goes to PropertyModified even when the new value equals it, because
                ' this call is not inside the change test.
                PropertyModified(NameOf(Fee), oldvalue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Fee_Label As String
        Get
            Dim label As String = ""
            ' The English caption is simply "Fee", from a language key equal to the property name.
            If UserGetLabelDsc(NameOf(Fee), label) = False Then label = XperiosLanguage.GetLanguageString(NameOf(Fee), "Fee")
            Return label
        End Get

    End Property

    Public Overrides ReadOnly Property Fee_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(Fee))
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(Fee) & "_ToolTip", "Enter Fee")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns a constant date here rather than Nothing, so date bindings receive a
    ''' value.
    ''' </summary>
    Public Overrides Property FinishDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' When ItemModel exists but has no FinishDate, the getter leaves the If without a
                ' Return and yields Nothing. LKHireViewModel is not asked in that case.
                If ItemModel.FinishDate.HasValue Then Return ItemModel.FinishDate
            ElseIf LKHireViewModel IsNot Nothing Then
                ' LKHireViewModel is asked for a DateTime?, so an empty date can come back as
                ' Nothing.
                Return LKHireViewModel.GetValue(Of DateTime?)(NameOf(FinishDate))
            Else : Return Nothing : End If
        End Get
        Set(value As DateTime?)
            ' Assigning Nothing is allowed and goes to ChangePropertyValue like a date, so a
            ' finish date can be cleared through this setter.
            If ItemModel Is Nothing = False Then
                Dim oldvalue As DateTime? = ItemModel.FinishDate
                If ChangePropertyValue(ItemModel.FinishDate, value, NameOf(FinishDate)) Then
                    RaisePropertyChanged(NameOf(FinishDate))
                    RaisePropertyChanged(NameOf(FinishDate_Formatted))
                    ' FinishDate_Visible is re-raised with the date so its visibility is
                    ' re-evaluated when the date changes.
                    RaisePropertyChanged(NameOf(FinishDate_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then DirectCast(ParentCollection, ListBaseViewModelCollection(Of IPupilActivityViewModel)).Modified = True
                Modified = True
                ' The old value may be Nothing when no finish date was set before this assignment.
                PropertyModified(NameOf(FinishDate), oldvalue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property FinishDate_Label As String
        Get
            Dim label As String = ""
            ' The English caption is "Finish Date", under the language key "FinishDate".
            If UserGetLabelDsc(NameOf(FinishDate), label) = False Then label = XperiosLanguage.GetLanguageString(NameOf(FinishDate), "Finish Date")
            Return label
        End Get

    End Property

    Public Overrides ReadOnly Property FinishDate_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(FinishDate))
            ' For example, with no user tooltip and no language entry for "FinishDate_ToolTip",
            ' this returns "Enter Finish Date".
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString(NameOf(FinishDate) & "_ToolTip", "Enter Finish Date")
            Return ToolTip
        End Get
    End Property


#End Region

#Region "Methods"

#End Region

#End Region

#Region "Properties"

#End Region

#Region "Methods"

#End Region

End Class
