''' <summary>
''' Implements class GroupMemberViewModel.
''' </summary>
Partial Public Class GroupMemberViewModel

            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths


            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths


            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths


            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths


            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths


            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths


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
    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue(NameOf(DiscountCodeAmt), formatted) Then
                formatted = String.Format("{0:c}", Me.DiscountCodeAmt)
            End If
            Return formatted
        End Get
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

            ' DiscountCodeID_Visible and DiscountCodeID_DiscountCodeLK are refreshed only on a
            ' real change. DiscountCodeAmt and DiscountDsc are not raised here.
            If ChangePropertyValue(ItemModel.DiscountCodeID, value, NameOf(DiscountCodeID)) = True Then
                RaisePropertyChanged(NameOf(DiscountCodeID))
                RaisePropertyChanged(NameOf(DiscountCodeID_Visible))
                RaisePropertyChanged(NameOf(DiscountCodeID_DiscountCodeLK))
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


            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths


            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths


            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths


            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths


            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths
            #Disable Warning BC42105 ' Function doesn't return a value on all code paths


End Class
