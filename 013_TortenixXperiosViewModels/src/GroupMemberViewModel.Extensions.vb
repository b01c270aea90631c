''' <summary>
''' Implements class GroupMemberViewModel.
''' </summary>
Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Indicates Bursary 1
    ''' </summary>
    Public Overrides Property Bursary1 As Guid?
        Get

            ' In design mode a fixed Guid is returned, and neither ItemModel nor
            ' LKGroupMemberViewModel is read. The designer therefore gets a value without any
            ' loaded record.
            If Bootstrapper.IsDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")

            ' ItemModel takes precedence over LKGroupMemberViewModel. Once ItemModel is set, a
            ' Bursary1 without a value returns Nothing and the lookup view model is never
            ' consulted.
            If IsNothing(ItemModel) = False Then
                If ItemModel.Bursary1.HasValue = True Then Return ItemModel.Bursary1
                Return Nothing
            End If

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' This line is reached only when ItemModel is Nothing. If LKGroupMemberViewModel is
            ' also Nothing, the getter ends without a Return and yields the default of Guid?,
            ' which is Nothing. BC42105 is silenced for that path.
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of Guid?)(NameOf(Bursary1))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As Guid?)

            ' Without an ItemModel the assignment is dropped. No change events are raised, no
            ' modified flags are set, and PropertyModified is not called.
            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            ' This is read before ChangePropertyValue so that PropertyModified gets the value as
            ' it stood before this assignment.
            Dim iOldV As Guid? = ItemModel.Bursary1

            ' Change notifications fire only when ChangePropertyValue returns True.
            ' Bursary1_Visible and Bursary1_Bursary1LK are raised as well, so bindings to them
            ' re-read after Bursary1 changes.
            If ChangePropertyValue(ItemModel.Bursary1, value, NameOf(Bursary1)) = True Then
                RaisePropertyChanged(NameOf(Bursary1))
                RaisePropertyChanged(NameOf(Bursary1_Visible))
                RaisePropertyChanged(NameOf(Bursary1_Bursary1LK))
            End If

            ' These steps run whether or not ChangePropertyValue returned True. Assigning the
            ' value Bursary1 already holds still marks the item, the list and this view model as
            ' modified, and still records a PropertyModified entry.
            ItemModel.MarkAsModified()
            ' ParentCollection is touched only while Attached is True. A member outside a list
            ' changes only its own flags.
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            ' This is called last, once ItemModel already holds the new value, with the pre-change
            ' value taken from iOldV.
            PropertyModified(NameOf(Bursary1), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property Bursary1_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            ' A False result from UserGetLabelDsc means there is no user-defined label. The
            ' language string keyed by the property name is used instead, with "Bursary 1" as its
            ' default text.
            If UserGetLabelDsc(NameOf(Bursary1), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(Bursary1), "Bursary 1")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            ' Only a False result triggers the fallback. If UserGetLabelDsc returns True, vHold is
            ' returned as found, and it stays "" when nothing was written to it.
            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Bursary 1
    ''' </summary>
    Public Overrides ReadOnly Property Bursary1_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' The language fallback uses the key "<property>_ToolTip", for example
            ' "Bursary1_ToolTip" with the default text "Enter Bursary 1".
            Dim vHold As String = UserDefinedToolTip(NameOf(Bursary1))
            ' In Visual Basic a Nothing string compares equal to "". A user tooltip that is
            ' Nothing or empty therefore falls back to the language string.
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(Bursary1)}_ToolTip", "Enter Bursary 1")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


    ''' <summary>
    ''' Indicates Bursary 1 Amt
    ''' </summary>
    Public Overrides Property Bursary1Amt As Decimal
        Get

            ' Every Decimal property returns 1 in design mode, not 0, so the designer shows a
            ' non-zero amount.
            If Bootstrapper.IsDesignMode = True Then Return 1

            ' For a Decimal the ItemModel value is always returned once ItemModel is set. There is
            ' no HasValue test here.
            If IsNothing(ItemModel) = False Then Return ItemModel.Bursary1Amt

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' If ItemModel and LKGroupMemberViewModel are both Nothing, the getter yields the
            ' Decimal default of 0.
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of Decimal)(NameOf(Bursary1Amt))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As Decimal)

            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            ' The old amount is captured before ChangePropertyValue for the PropertyModified
            ' record.
            Dim iOldV As Decimal = ItemModel.Bursary1Amt

            ' Bursary1Amt_Formatted is raised with Bursary1Amt, so the formatted display re-reads
            ' the new amount.
            If ChangePropertyValue(ItemModel.Bursary1Amt, value, NameOf(Bursary1Amt)) = True Then
                RaisePropertyChanged(NameOf(Bursary1Amt))
                RaisePropertyChanged(NameOf(Bursary1Amt_Formatted))
            End If

            ' This runs even when the amount was unchanged.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Bursary1Amt), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property Bursary1Amt_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            If UserGetLabelDsc(NameOf(Bursary1Amt), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(Bursary1Amt), "Bursary 1 Amt")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Bursary 1 Amt
    ''' </summary>
    Public Overrides ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = UserDefinedToolTip(NameOf(Bursary1Amt))
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(Bursary1Amt)}_ToolTip", "Enter Bursary 1 Amt")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


    ''' <summary>
    ''' Indicates Bursary 2
    ''' </summary>
    Public Overrides Property Bursary2 As Guid?
        Get

            If Bootstrapper.IsDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")

            ' This uses the same precedence as Bursary1. Once ItemModel is set, a missing Bursary2
            ' gives Nothing.
            If IsNothing(ItemModel) = False Then
                If ItemModel.Bursary2.HasValue = True Then Return ItemModel.Bursary2
                Return Nothing
            End If

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' If both sources are Nothing, the getter yields Nothing.
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of Guid?)(NameOf(Bursary2))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As Guid?)

            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            Dim iOldV As Guid? = ItemModel.Bursary2

            ' Bursary2_Visible and Bursary2_Bursary2LK are refreshed only on a real change.
            If ChangePropertyValue(ItemModel.Bursary2, value, NameOf(Bursary2)) = True Then
                RaisePropertyChanged(NameOf(Bursary2))
                RaisePropertyChanged(NameOf(Bursary2_Visible))
                RaisePropertyChanged(NameOf(Bursary2_Bursary2LK))
            End If

            ' This marks modified even when the value was unchanged.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Bursary2), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property Bursary2_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            If UserGetLabelDsc(NameOf(Bursary2), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(Bursary2), "Bursary 2")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Bursary 2
    ''' </summary>
    Public Overrides ReadOnly Property Bursary2_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = UserDefinedToolTip(NameOf(Bursary2))
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(Bursary2)}_ToolTip", "Enter Bursary 2")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


    ''' <summary>
    ''' Indicates Bursary 2 Amt
    ''' </summary>
    Public Overrides Property Bursary2Amt As Decimal
        Get

            If Bootstrapper.IsDesignMode = True Then Return 1

            ' If both sources are Nothing, the Decimal getter yields 0.
            If IsNothing(ItemModel) = False Then Return ItemModel.Bursary2Amt

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of Decimal)(NameOf(Bursary2Amt))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As Decimal)

            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            Dim iOldV As Decimal = ItemModel.Bursary2Amt

            ' Bursary2Amt_Formatted is refreshed together with Bursary2Amt.
            If ChangePropertyValue(ItemModel.Bursary2Amt, value, NameOf(Bursary2Amt)) = True Then
                RaisePropertyChanged(NameOf(Bursary2Amt))
                RaisePropertyChanged(NameOf(Bursary2Amt_Formatted))
            End If

            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Bursary2Amt), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property Bursary2Amt_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            If UserGetLabelDsc(NameOf(Bursary2Amt), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(Bursary2Amt), "Bursary 2 Amt")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Bursary 2 Amt
    ''' </summary>
    Public Overrides ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = UserDefinedToolTip(NameOf(Bursary2Amt))
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(Bursary2Amt)}_ToolTip", "Enter Bursary 2 Amt")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


    ''' <summary>
    ''' Indicates Debtor
    ''' </summary>
    Public Overrides Property Debtor As Guid?
        Get

            If Bootstrapper.IsDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")

            ' Once ItemModel is set, a Debtor without a value returns Nothing.
            If IsNothing(ItemModel) = False Then
                If ItemModel.Debtor.HasValue = True Then Return ItemModel.Debtor
                Return Nothing
            End If

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' If both sources are Nothing, the getter yields Nothing.
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of Guid?)(NameOf(Debtor))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As Guid?)

            ' Without an ItemModel, setting Debtor has no effect at all.
            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            Dim iOldV As Guid? = ItemModel.Debtor

            ' Debtor_Visible and Debtor_DebtorLK are raised only when Debtor actually changed.
            If ChangePropertyValue(ItemModel.Debtor, value, NameOf(Debtor)) = True Then
                RaisePropertyChanged(NameOf(Debtor))
                RaisePropertyChanged(NameOf(Debtor_Visible))
                RaisePropertyChanged(NameOf(Debtor_DebtorLK))
            End If

            ' This runs even when Debtor was unchanged.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Debtor), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property Debtor_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            If UserGetLabelDsc(NameOf(Debtor), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(Debtor), "Debtor")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Debtor
    ''' </summary>
    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = UserDefinedToolTip(NameOf(Debtor))
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(Debtor)}_ToolTip", "Enter Debtor")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


    ''' <summary>
    ''' Indicates Discount
    ''' </summary>
    Public Overrides Property Discount As Decimal
        Get

            If Bootstrapper.IsDesignMode = True Then Return 1

            ' Discount is read from ItemModel whenever ItemModel is set.
            If IsNothing(ItemModel) = False Then Return ItemModel.Discount

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' If both sources are Nothing, the getter yields 0.
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of Decimal)(NameOf(Discount))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As Decimal)

            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            Dim iOldV As Decimal = ItemModel.Discount

            ' Discount_Formatted is refreshed with Discount. DiscountDsc is not raised here.
            If ChangePropertyValue(ItemModel.Discount, value, NameOf(Discount)) = True Then
                RaisePropertyChanged(NameOf(Discount))
                RaisePropertyChanged(NameOf(Discount_Formatted))
            End If

            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Discount), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property Discount_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            If UserGetLabelDsc(NameOf(Discount), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(Discount), "Discount")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Discount
    ''' </summary>
    Public Overrides ReadOnly Property Discount_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = UserDefinedToolTip(NameOf(Discount))
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(Discount)}_ToolTip", "Enter Discount")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


    ''' <summary>
    ''' Indicates Discount Code Amt
    ''' </summary>
    Public Overrides Property DiscountCodeAmt As Decimal
        Get

            If Bootstrapper.IsDesignMode = True Then Return 1

            ' DiscountCodeAmt is read from ItemModel whenever ItemModel is set.
            If IsNothing(ItemModel) = False Then Return ItemModel.DiscountCodeAmt

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' If both sources are Nothing, the getter yields 0.
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of Decimal)(NameOf(DiscountCodeAmt))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As Decimal)

            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            Dim iOldV As Decimal = ItemModel.DiscountCodeAmt

            ' Only DiscountCodeAmt and DiscountCodeAmt_Formatted are raised. DiscountCodeID is not
            ' touched by this setter.
            If ChangePropertyValue(ItemModel.DiscountCodeAmt, value, NameOf(DiscountCodeAmt)) = True Then
                RaisePropertyChanged(NameOf(DiscountCodeAmt))
                RaisePropertyChanged(NameOf(DiscountCodeAmt_Formatted))
            End If

            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(DiscountCodeAmt), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property DiscountCodeAmt_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            If UserGetLabelDsc(NameOf(DiscountCodeAmt), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(DiscountCodeAmt), "Discount Code Amt")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Discount Code Amt
    ''' </summary>
    Public Overrides ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = UserDefinedToolTip(NameOf(DiscountCodeAmt))
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(DiscountCodeAmt)}_ToolTip", "Enter Discount Code Amt")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


    ''' <summary>
    ''' Indicates Discount Code ID
    ''' </summary>
    Public Overrides Property DiscountCodeID As Guid?
        Get

            If Bootstrapper.IsDesignMode = True Then Return New Guid("00000000-0000-0000-0000-000000000000")

            ' Once ItemModel is set, a DiscountCodeID without a value returns Nothing.
            If IsNothing(ItemModel) = False Then
                If ItemModel.DiscountCodeID.HasValue = True Then Return ItemModel.DiscountCodeID
                Return Nothing
            End If

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' If both sources are Nothing, the getter yields Nothing.
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of Guid?)(NameOf(DiscountCodeID))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As Guid?)

            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            Dim iOldV As Guid? = ItemModel.DiscountCodeID

            ' DiscountCodeID_Visible and DiscountCodeID_DiscountCodeIDLK are refreshed only on a
            ' real change. DiscountCodeAmt and DiscountDsc are not raised here.
            If ChangePropertyValue(ItemModel.DiscountCodeID, value, NameOf(DiscountCodeID)) = True Then
                RaisePropertyChanged(NameOf(DiscountCodeID))
                RaisePropertyChanged(NameOf(DiscountCodeID_Visible))
                RaisePropertyChanged(NameOf(DiscountCodeID_DiscountCodeIDLK))
            End If

            ' This runs even when DiscountCodeID was unchanged.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(DiscountCodeID), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property DiscountCodeID_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            If UserGetLabelDsc(NameOf(DiscountCodeID), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(DiscountCodeID), "Discount Code ID")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Discount Code ID
    ''' </summary>
    Public Overrides ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = UserDefinedToolTip(NameOf(DiscountCodeID))
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(DiscountCodeID)}_ToolTip", "Enter Discount Code ID")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


    ''' <summary>
    ''' Indicates Discount
    ''' </summary>
    Public Overrides Property DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DiscountDsc Value)"

            ' ItemModel.DiscountDsc is returned as is, so this can be Nothing even while ItemModel
            ' is set.
            If IsNothing(ItemModel) = False Then Return ItemModel.DiscountDsc

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' When ItemModel and LKGroupMemberViewModel are both Nothing, the getter ends without
            ' a Return and yields Nothing.
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of String)(NameOf(DiscountDsc))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so DiscountDsc cannot be cleared to Nothing through this
            ' property. An empty string is accepted and stored.
            If IsNothing(value) = True Then
                Exit Property
            End If
            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            Dim iOldV As String = ItemModel.DiscountDsc

            If ChangePropertyValue(ItemModel.DiscountDsc, value, NameOf(DiscountDsc)) = True Then
                RaisePropertyChanged(NameOf(DiscountDsc))
            End If

            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(DiscountDsc), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property DiscountDsc_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            ' The default text "Discount" is the same as in Discount_Label. Only the language key
            ' differs ("DiscountDsc" against "Discount"), so the two labels read alike unless the
            ' language table or a user label separates them.
            If UserGetLabelDsc(NameOf(DiscountDsc), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(DiscountDsc), "Discount")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Discount
    ''' </summary>
    Public Overrides ReadOnly Property DiscountDsc_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = UserDefinedToolTip(NameOf(DiscountDsc))
            ' The default tooltip "Enter Discount" is shared with Discount_ToolTip. The key used
            ' here is "DiscountDsc_ToolTip".
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(DiscountDsc)}_ToolTip", "Enter Discount")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


    ''' <summary>
    ''' Indicates Experience
    ''' </summary>
    Public Overrides Property Experience As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Experience Value)"

            ' This is returned as is from ItemModel, so it may be Nothing.
            If IsNothing(ItemModel) = False Then Return ItemModel.Experience

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' If both sources are Nothing, the getter yields Nothing.
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of String)(NameOf(Experience))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As String)
            ' As for DiscountDsc, Nothing is ignored and an empty string is stored.
            If IsNothing(value) = True Then
                Exit Property
            End If
            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            Dim iOldV As String = ItemModel.Experience

            If ChangePropertyValue(ItemModel.Experience, value, NameOf(Experience)) = True Then
                RaisePropertyChanged(NameOf(Experience))
            End If

            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Experience), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property Experience_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            If UserGetLabelDsc(NameOf(Experience), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(Experience), "Experience")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Experience
    ''' </summary>
    Public Overrides ReadOnly Property Experience_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = UserDefinedToolTip(NameOf(Experience))
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(Experience)}_ToolTip", "Enter Experience")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


    ''' <summary>
    ''' Indicates Fee
    ''' </summary>
    Public Overrides Property Fee As Decimal
        Get

            If Bootstrapper.IsDesignMode = True Then Return 1

            ' Fee is read from ItemModel whenever ItemModel is set.
            If IsNothing(ItemModel) = False Then Return ItemModel.Fee

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' If both sources are Nothing, the getter yields 0.
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of Decimal)(NameOf(Fee))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As Decimal)

            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            Dim iOldV As Decimal = ItemModel.Fee

            ' Fee_Formatted is refreshed with Fee. Neither Discount nor either bursary amount is
            ' raised here.
            If ChangePropertyValue(ItemModel.Fee, value, NameOf(Fee)) = True Then
                RaisePropertyChanged(NameOf(Fee))
                RaisePropertyChanged(NameOf(Fee_Formatted))
            End If

            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(Fee), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property Fee_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            If UserGetLabelDsc(NameOf(Fee), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(Fee), "Fee")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Fee
    ''' </summary>
    Public Overrides ReadOnly Property Fee_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = UserDefinedToolTip(NameOf(Fee))
            ' The fallback key is "Fee_ToolTip" with the default text "Enter Fee". A Nothing or
            ' empty user tooltip both reach it.
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(Fee)}_ToolTip", "Enter Fee")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


    ''' <summary>
    ''' Indicates Finish Date
    ''' </summary>
    Public Overrides Property FinishDate As Date?
        Get

            ' In design mode a fixed date parsed from text is returned, and no model is read.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

            ' A FinishDate without a value returns Nothing, and LKGroupMemberViewModel is not
            ' consulted while ItemModel is set.
            If IsNothing(ItemModel) = False Then
                If ItemModel.FinishDate.HasValue = True Then Return ItemModel.FinishDate
                Return Nothing
            End If

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' If both sources are Nothing, the getter yields the default of Date?, which is
            ' Nothing.
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of Date?)(NameOf(FinishDate))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As Date?)

            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            Dim iOldV As Date? = ItemModel.FinishDate

            ' FinishDate_Formatted and FinishDate_Visible are raised only on a real change, so
            ' their bindings re-read together with FinishDate.
            If ChangePropertyValue(ItemModel.FinishDate, value, NameOf(FinishDate)) = True Then
                RaisePropertyChanged(NameOf(FinishDate))
                RaisePropertyChanged(NameOf(FinishDate_Formatted))
                RaisePropertyChanged(NameOf(FinishDate_Visible))
            End If

            ' As in the other setters, the modified flags are set even when the date was
            ' unchanged.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(FinishDate), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property FinishDate_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            ' The fallback key is "FinishDate" with the default text "Finish Date".
            If UserGetLabelDsc(NameOf(FinishDate), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(FinishDate), "Finish Date")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Finish Date
    ''' </summary>
    Public Overrides ReadOnly Property FinishDate_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = UserDefinedToolTip(NameOf(FinishDate))
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(FinishDate)}_ToolTip", "Enter Finish Date")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


    ''' <summary>
    ''' Indicates Goods Value
    ''' </summary>
    Public Overrides Property GoodsValue As Decimal
        Get

            If Bootstrapper.IsDesignMode = True Then Return 1

            ' GoodsValue is read from ItemModel whenever ItemModel is set.
            If IsNothing(ItemModel) = False Then Return ItemModel.GoodsValue

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            ' If both sources are Nothing, the getter yields 0.
            If IsNothing(LKGroupMemberViewModel) = False Then Return LKGroupMemberViewModel.GetValue(Of Decimal)(NameOf(GoodsValue))
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

        End Get
        Set(ByVal value As Decimal)

            If IsNothing(ItemModel) = True Then
                Exit Property
            End If

            Dim iOldV As Decimal = ItemModel.GoodsValue

            ' GoodsValue_Formatted is refreshed with GoodsValue.
            If ChangePropertyValue(ItemModel.GoodsValue, value, NameOf(GoodsValue)) = True Then
                RaisePropertyChanged(NameOf(GoodsValue))
                RaisePropertyChanged(NameOf(GoodsValue_Formatted))
            End If

            ' This runs even when GoodsValue was unchanged.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(GoodsValue), iOldV, True)

        End Set
    End Property
    ''' <summary>
    ''' Gets the LabelDsc value for display use in user interface labels.
    ''' </summary>
    ''' <returns>Returns value.</returns>
    Public Overrides ReadOnly Property GoodsValue_Label As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = ""
            ' The fallback key is "GoodsValue" with the default text "Goods Value".
            If UserGetLabelDsc(NameOf(GoodsValue), vHold) = False Then Return XperiosLanguage.GetLanguageString(NameOf(GoodsValue), "Goods Value")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths

            Return vHold
        End Get
    End Property
    ''' <summary> Gets the formal tool tip.
    ''' Enter Goods Value
    ''' </summary>
    Public Overrides ReadOnly Property GoodsValue_ToolTip As String
        Get
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Dim vHold As String = UserDefinedToolTip(NameOf(GoodsValue))
            If vHold = "" Then Return XperiosLanguage.GetLanguageString($"{NameOf(GoodsValue)}_ToolTip", "Enter Goods Value")
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            Return vHold
        End Get
    End Property


End Class
