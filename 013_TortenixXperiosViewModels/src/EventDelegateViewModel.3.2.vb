' Exposes five fields of an event delegate record for binding: RemissionAmt, SiblingDiscount,
' SiblingDiscountType, SiblingDiscountValue and SubsidyAmt, each with a value, a label and a
' tooltip. Reads come from ItemModel, fall back to LKEventDelegateViewModel by property name, and
' give fixed samples in design mode. Writes go only to ItemModel, are raised when
' ChangePropertyValue returns True, and always set the item, parent-collection and view-model
' modified flags before PropertyModified gets the old value. Labels and tooltips use user-defined
' text first, then XperiosLanguage strings keyed by property name.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel






    ''' <summary>
    ''' Without an ItemModel the setter drops the value, even when LKEventDelegateViewModel is
    ''' supplying reads.
    ''' </summary>
    Public Overrides Property RemissionAmt As Decimal
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                ' The old amount is taken before ChangePropertyValue runs so PropertyModified can
                ' report what was replaced.
                Dim d_oldValue = ItemModel.RemissionAmt

                ' RemissionAmt_Formatted is raised as well so formatted displays follow the new
                ' amount.
                If ChangePropertyValue(ItemModel.RemissionAmt, value, NameOf(RemissionAmt)) Then
                    RaisePropertyChanged(NameOf(RemissionAmt))
                    RaisePropertyChanged(NameOf(RemissionAmt_Formatted))
                End If
                ' These flags are set whether or not ChangePropertyValue returned True, so
                ' assigning the same amount again still marks the record modified.
                ItemModel.MarkAsModified()
                ' A detached view model flags only itself; ParentCollection is touched only while
                ' Attached.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' For example, changing 10 to 12 passes "RemissionAmt", 10 and True here, after
                ' all modified flags are already set.
                PropertyModified(NameOf(RemissionAmt), d_oldValue, True)
            End If
        End Set
        Get
            ' Design surfaces get a fixed sample so bindings render without data; at run time this
            ' branch is skipped.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            End If

            ' Values come from ItemModel first, then from LKEventDelegateViewModel looked up by
            ' property name, and otherwise from the type's default.
            If ItemModel IsNot Nothing Then
                Return ItemModel.RemissionAmt
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' NameOf keeps the lookup key in step with the property name if it is renamed.
                Return LKEventDelegateViewModel.GetValue(Of Decimal)(NameOf(RemissionAmt))
            Else
                ' Nothing converts to the Decimal default here, so with neither source the field
                ' reads 0 rather than an empty value.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills ResultString when it returns True; otherwise the language string keyed
    ''' "RemissionAmt" is used, with "Remission Amt" as its default text.
    ''' </summary>
    Public Overrides ReadOnly Property RemissionAmt_Label As String
        Get
            Dim ResultString = ""
            If UserGetLabelDsc(NameOf(RemissionAmt), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(RemissionAmt), "Remission Amt")
            End If
            Return ResultString
        End Get
    End Property

    ''' <summary>
    ''' VB's = "" comparison is also True for Nothing, so a missing user tooltip falls back the same
    ''' way as an empty one.
    ''' </summary>
    Public Overrides ReadOnly Property RemissionAmt_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(RemissionAmt))
            If ResultString = "" Then
                ' The key is a literal rather than NameOf, so renaming the property leaves this
                ' lookup key unchanged.
                ResultString = XperiosLanguage.GetLanguageString("RemissionAmt_ToolTip", "Enter Remission Amt")
            End If
            Return ResultString
        End Get
    End Property


    ''' <summary>
    ''' Follows the same store, notify and flag sequence as RemissionAmt, including flagging
    ''' unchanged assignments as modified.
    ''' </summary>
    Public Overrides Property SiblingDiscount As Decimal
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.SiblingDiscount

                ' SiblingDiscount_Formatted is raised with the value so formatted displays stay in
                ' step.
                If ChangePropertyValue(ItemModel.SiblingDiscount, value, NameOf(SiblingDiscount)) Then
                    RaisePropertyChanged(NameOf(SiblingDiscount))
                    RaisePropertyChanged(NameOf(SiblingDiscount_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(SiblingDiscount), d_oldValue, True)
            End If
        End Set
        Get
            ' Design mode returns the sample 1 before ItemModel is consulted.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscount
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' The fallback lookup uses the key "SiblingDiscount", read as a Decimal.
                Return LKEventDelegateViewModel.GetValue(Of Decimal)(NameOf(SiblingDiscount))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscount_Label As String
        Get
            Dim ResultString = ""
            ' A False result from UserGetLabelDsc means no user label, so the language string with
            ' default "Sibling Discount" is used.
            If UserGetLabelDsc(NameOf(SiblingDiscount), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscount), "Sibling Discount")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            ' An empty or Nothing user tooltip falls back to the language string keyed
            ' "SiblingDiscount_ToolTip".
            Dim ResultString = UserDefinedToolTip(NameOf(SiblingDiscount))
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
            End If
            Return ResultString
        End Get
    End Property


    ''' <summary>
    ''' Of the five setters, only this String setter also rejects a Nothing value before touching
    ''' the model.
    ''' </summary>
    Public Overrides Property SiblingDiscountType As String
        Set(ByVal value As String)
            ' A Nothing value is ignored and the stored type stays as it was; an empty string
            ' passes this check and is stored and flagged as a change like any other value.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.SiblingDiscountType

                ' Only SiblingDiscountType itself is raised; no formatted or visibility property
                ' is tied to it here.
                If ChangePropertyValue(ItemModel.SiblingDiscountType, value, NameOf(SiblingDiscountType)) Then
                    RaisePropertyChanged(NameOf(SiblingDiscountType))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives the previous type string, which may itself be Nothing
                ' if the model held none.
                PropertyModified(NameOf(SiblingDiscountType), d_oldValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design surfaces show this placeholder text instead of a real discount type.
                Return "(SiblingDiscountType Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscountType
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' The lookup is typed as String, so whatever the fallback source holds under
                ' "SiblingDiscountType" is returned as text.
                Return LKEventDelegateViewModel.GetValue(Of String)(NameOf(SiblingDiscountType))
            Else
                ' For a String, Nothing stays Nothing, so callers must handle a missing discount
                ' type.
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscountType_Label As String
        Get
            Dim ResultString = ""
            ' The user label wins over the language default "Sibling Discount Type" whenever
            ' UserGetLabelDsc returns True.
            If UserGetLabelDsc(NameOf(SiblingDiscountType), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscountType), "Sibling Discount Type")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(SiblingDiscountType))
            ' A blank user tooltip gives way to the language string keyed
            ' "SiblingDiscountType_ToolTip".
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "Enter Sibling Discount Type")
            End If
            Return ResultString
        End Get
    End Property


    ''' <summary>
    ''' Unlike the Decimal amounts, this value is a Single, so ChangePropertyValue compares and
    ''' stores Single values.
    ''' </summary>
    Public Overrides Property SiblingDiscountValue As Single
        Set(ByVal value As Single)
            If ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.SiblingDiscountValue

                ' SiblingDiscountValue_Formatted is raised with the value so formatted displays
                ' stay in step.
                If ChangePropertyValue(ItemModel.SiblingDiscountValue, value, NameOf(SiblingDiscountValue)) Then
                    RaisePropertyChanged(NameOf(SiblingDiscountValue))
                    ' The formatted name is a string literal here, so a rename of
                    ' SiblingDiscountValue_Formatted would not be tracked by the compiler.
                    RaisePropertyChanged("SiblingDiscountValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified gets the Single taken before the change, together with the
                ' field name and True.
                PropertyModified(NameOf(SiblingDiscountValue), d_oldValue, True)
            End If
        End Set
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample 1 is returned as a Single here.
                Return 1.0
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscountValue
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' The fallback lookup reads the "SiblingDiscountValue" entry as a Single.
                Return LKEventDelegateViewModel.GetValue(Of Single)(NameOf(SiblingDiscountValue))
            Else
                ' Nothing converts to the Single default, so with neither source the field reads
                ' 0.
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscountValue_Label As String
        Get
            Dim ResultString = ""
            ' Without a user label, the language string keyed "SiblingDiscountValue" is used, with
            ' default "Sibling Discount Value".
            If UserGetLabelDsc(NameOf(SiblingDiscountValue), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscountValue), "Sibling Discount Value")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(SiblingDiscountValue))
            ' Empty or Nothing user tooltips fall back to the language key
            ' "SiblingDiscountValue_ToolTip".
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("SiblingDiscountValue_ToolTip", "Enter Sibling Discount Value")
            End If
            Return ResultString
        End Get
    End Property








#Region " Visibility checks "










#End Region






    ''' <summary>
    ''' Same pattern as RemissionAmt: values set without an ItemModel are dropped, and unchanged
    ''' values still set the modified flags.
    ''' </summary>
    Public Overrides Property SubsidyAmt As Decimal
        Set(ByVal value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim d_oldValue = ItemModel.SubsidyAmt

                ' SubsidyAmt_Formatted is raised with the amount so formatted displays stay in
                ' step.
                If ChangePropertyValue(ItemModel.SubsidyAmt, value, NameOf(SubsidyAmt)) Then
                    RaisePropertyChanged(NameOf(SubsidyAmt))
                    RaisePropertyChanged(NameOf(SubsidyAmt_Formatted))
                End If
                ' The flags are set after the notifications, so handlers of the change events
                ' still see the earlier Modified state.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(NameOf(SubsidyAmt), d_oldValue, True)
            End If
        End Set
        Get
            ' Design mode returns the sample 1 before ItemModel is consulted.
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.SubsidyAmt
            ElseIf LKEventDelegateViewModel IsNot Nothing Then
                ' The fallback source is read by the key "SubsidyAmt" as a Decimal; with neither
                ' source, the default 0 results.
                Return LKEventDelegateViewModel.GetValue(Of Decimal)(NameOf(SubsidyAmt))
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property SubsidyAmt_Label As String
        Get
            Dim ResultString = ""
            ' The user label takes priority; otherwise the language string keyed "SubsidyAmt" is
            ' used, with default "Subsidy Amt".
            If UserGetLabelDsc(NameOf(SubsidyAmt), ResultString) = False Then
                ResultString = XperiosLanguage.GetLanguageString(NameOf(SubsidyAmt), "Subsidy Amt")
            End If
            Return ResultString
        End Get
    End Property

    Public Overrides ReadOnly Property SubsidyAmt_ToolTip As String
        Get
            Dim ResultString = UserDefinedToolTip(NameOf(SubsidyAmt))
            ' Empty or Nothing user tooltips fall back to the language key "SubsidyAmt_ToolTip"
            ' and default "Enter Subsidy Amt".
            If ResultString = "" Then
                ResultString = XperiosLanguage.GetLanguageString("SubsidyAmt_ToolTip", "Enter Subsidy Amt")
            End If
            Return ResultString
        End Get
    End Property








End Class
