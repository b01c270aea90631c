' These members give the hire view model its per-field presentation and storage behaviour:
' currency and date text, labels, tooltips, visibility, and get/set access for several fields.
' Stored values are read from ItemModel when it exists, otherwise by field name from
' LKHireViewModel, otherwise a default, and design mode short-circuits to fixed values. The
' stored-field setters shown write only when ItemModel exists, then flag the model, parent
' collection and view model as modified and report the old value through PropertyModified.
' Visibility and text members first ask user hooks such as UserCodeCheckVisibility or
' UserGetFormattedValue, and fall back to built-in rules only when the hook gives no answer.
Imports Tortenix.Core.ViewModels.BaseViewModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
''' <summary>
''' Hires of Equipment and/or Goods. 
''' </summary>
Partial Public Class HireViewModel

#Region "DeliveryVATValue"








#End Region
#Region "DepositAmt"

    ''' <summary>
    ''' UserGetFormattedValue may fill tmpRet and return True. Otherwise the amount is shown as
    ''' currency in the current culture, so 12.5 under an English (UK) culture becomes "£12.50".
    ''' </summary>
    Public ReadOnly Property DepositAmt_Formatted As String
        Get
            Dim tmpRet As String = ""


            If Not UserGetFormattedValue("DepositAmt", tmpRet) Then
                tmpRet = String.Format("{0:c}", DepositAmt)
            End If

            Return tmpRet
        End Get
    End Property




    ''' <summary>
    ''' Get the field Visibility for Deposit Paid if any.
    ''' </summary>
    Public Overrides ReadOnly Property DepositAmt_Visible() As Boolean
        Get
            ' An explicit visible or invisible verdict from user code wins. On isDefault, Browse
            ' mode hides a zero deposit (0 hidden, 25 shown), while every other view mode shows
            ' the field. Any unrecognised verdict hides it.
            Select Case Me.UserCodeCheckVisibility("DepositAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.isInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.isDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        If Me.DepositAmt = 0 Then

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


#End Region
#Region "DepositRequired"







#End Region
#Region "Discount"

    ''' <summary>
    ''' This uses the same hook-then-currency fallback as DepositAmt_Formatted, so a discount of 5
    ''' shows as the culture's currency text for 5.00.
    ''' </summary>
    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim tmpRet As String = ""


            If Not UserGetFormattedValue("Discount", tmpRet) Then
                tmpRet = String.Format("{0:c}", Discount)
            End If

            Return tmpRet
        End Get
    End Property




    ''' <summary>
    ''' Get the field Visibility for Reducing the amount payable.
    ''' </summary>
    Public Overrides ReadOnly Property Discount_Visible() As Boolean
        Get
            ' On isDefault, a zero discount is hidden only in Browse mode. Other modes always show
            ' it.
            Select Case Me.UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.isInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.isDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        If Me.Discount = 0 Then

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


#End Region
#Region "DiscountDsc"





    ''' <summary>
    ''' Get the field Visibility for Discount description used.
    ''' </summary>
    Public Overrides ReadOnly Property DiscountDsc_Visible() As Boolean
        Get
            ' On isDefault in Browse mode, the description is hidden when it is blank. Because VB
            ' string equality treats Nothing as "", a null description is hidden as well.
            Select Case Me.UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.isInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.isDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        If Me.DiscountDsc = "" Then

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


#End Region
#Region "Fee"

    ''' <summary>
    ''' User formatting is tried first. Without it, the fee is shown as currency in the current
    ''' culture.
    ''' </summary>
    Public ReadOnly Property Fee_Formatted As String
        Get
            Dim tmpRet As String = ""


            If Not UserGetFormattedValue("Fee", tmpRet) Then
                tmpRet = String.Format("{0:c}", Fee)
            End If

            Return tmpRet
        End Get
    End Property




    ''' <summary>
    ''' Get the field Visibility for Charge for hire or service.
    ''' </summary>
    Public Overrides ReadOnly Property Fee_Visible() As Boolean
        Get
            ' This follows the same rule as the other amounts: a zero fee is hidden only in Browse
            ' mode when user code returns isDefault.
            Select Case Me.UserCodeCheckVisibility("Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.isInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.isDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        If Me.Fee = 0 Then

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


#End Region
#Region "FinishDate"

    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim tmpRet As String = ""


            ' The date uses the UI culture explicitly, while the currency properties use the
            ' current culture. The pattern gives a two-digit day, the culture's abbreviated month
            ' name and a two-digit year. With no FinishDate and no user formatting, the result is
            ' an empty string.
            If Not UserGetFormattedValue("FinishDate", tmpRet) Then
                If FinishDate.HasValue Then
                    tmpRet = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
                End If
            End If

            Return tmpRet
        End Get
    End Property



    '''  <summary>
    '''  Include FinishDate field in record?
    '''  </summary>
    Public Overrides Property FinishDate_IsChecked As Boolean
        Get
            ' The checkbox state is derived purely from whether FinishDate holds a value. Nothing
            ' separate is stored.
            Return FinishDate.HasValue
        End Get
        Set(value As Boolean)

            Dim oldValue As Boolean = FinishDate.HasValue
            ' Checking sets FinishDate to today with the time part removed, even if a date was
            ' already present, so re-checking overwrites an earlier date. Unchecking clears it to
            ' Nothing.
            Me.FinishDate = If(value, CType(Date.Now.Date, Date?), Nothing)

            Me.RaisePropertyChanged("FinishDate_IsChecked")
            ' Visibility depends on FinishDate in Browse mode, so it is re-raised along with the
            ' checkbox state.
            Me.RaisePropertyChanged("FinishDate_Visible")
            ' The old value recorded here is the previous checked state, not the previous date.
            Me.PropertyModified("FinishDate_IsChecked", oldValue, True)

        End Set
    End Property

    ''' <summary>
    ''' Get the field Visibility for End Date
    ''' </summary>
    Public Overrides ReadOnly Property FinishDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.isInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.isDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' On isDefault, Browse mode hides a missing end date. All other modes show
                        ' the field so it can be set.
                        If Me.FinishDate Is Nothing Then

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


#End Region
#Region "GoodsValue"

    ''' <summary>
    ''' If no user formatting is supplied, the replacement value falls back to culture currency
    ''' text.
    ''' </summary>
    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim tmpRet As String = ""


            If Not UserGetFormattedValue("GoodsValue", tmpRet) Then
                tmpRet = String.Format("{0:c}", GoodsValue)
            End If

            Return tmpRet
        End Get
    End Property

    ''' <summary>
    ''' Replacement value of Goods if written off or forgotten.
    ''' </summary>
    Public Overrides Property GoodsValue As Decimal
        Get

            ' In design mode the getter returns 1 without touching ItemModel or the lookup model.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If

            If ItemModel IsNot Nothing Then
                ' Return the value directly from the ItemModel
                Return ItemModel.GoodsValue
            ElseIf Me.LKHireViewModel IsNot Nothing Then
                ' Without an ItemModel, the value is fetched by the field name "GoodsValue" from
                ' the lookup view model.
                Return Me.LKHireViewModel.GetValue(Of Decimal)("GoodsValue")
            Else
                ' Return a default (or initial) value
                Return 0
            End If
        End Get
        Set(ByVal value As Decimal)


            ' When ItemModel is Nothing, the assignment is silently dropped. Nothing is stored or
            ' flagged.
            If ItemModel IsNot Nothing Then
                ' Set the value directly to the ItemModel

                Dim oldValue As Decimal = ItemModel.GoodsValue

                ' The GoodsValue and GoodsValue_Formatted notifications are raised only when
                ' ChangePropertyValue reports a change.
                If ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue, value, "GoodsValue") Then
                    ' Raise any PropertyChanged events or other UI related stuff here


                    Me.RaisePropertyChanged("GoodsValue")
                    Me.RaisePropertyChanged("GoodsValue_Formatted")

                End If

                ' These steps run whether or not the value changed, so assigning the same amount
                ' still marks the model, the parent collection (only when attached) and this view
                ' model as modified.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("GoodsValue", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get the field label for Replacement value of Goods if written off or forgotten.
    ''' </summary>
    Public Overrides ReadOnly Property GoodsValue_Label() As String
        Get

            Dim tmpRet As String = ""

            ' A user label wins. Otherwise the language lookup for "GoodsValue" is used, with
            ' "Goods Value" as its default text.
            If Not UserGetLabelDsc("GoodsValue", tmpRet) Then
                tmpRet = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return tmpRet


        End Get
    End Property


    ''' <summary>
    ''' Get the field Visibility for Replacement value of Goods if written off or forgotten.
    ''' </summary>
    Public Overrides ReadOnly Property GoodsValue_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.isInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.isDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        ' The comparison goes through the GoodsValue getter, so in design mode the
                        ' value is 1 and the field stays visible in Browse.
                        If Me.GoodsValue = 0 Then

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

    ''' <summary>
    ''' Tooltip for Replacement value of Goods if written off or forgotten.
    ''' </summary>
    Public Overrides ReadOnly Property GoodsValue_ToolTip() As String
        Get
            ' The tooltip is whatever UserDefinedToolTip returns. No built-in text replaces an
            ' empty result.
            Dim tmpRet As String = UserDefinedToolTip("GoodsValue")
            If tmpRet = "" Then
                tmpRet = ""
            End If
            Return tmpRet
        End Get
    End Property

#End Region
#Region "HireID"


    ''' <summary>
    ''' Get or set the value of  Unique Identifier for record.
    ''' </summary>
    <VSEditor("tblHire", "HireID")>
    Public Overloads Property HireID As Guid
        Get

            ' In design mode a fixed parsed Guid is returned without consulting any model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' Return the value directly from the ItemModel
                Return ItemModel.HireID
            ElseIf Me.LKHireViewModel IsNot Nothing Then
                ' The lookup fallback reads the field named "ID", not "HireID".
                Return Me.LKHireViewModel.GetValue(Of Guid)("ID")
            Else
                ' Return a default (or initial) value
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)


            ' As with GoodsValue, the identifier can only be written when ItemModel exists.
            If ItemModel IsNot Nothing Then
                ' Set the value directly to the ItemModel

                Dim oldValue As Guid = ItemModel.HireID

                ' Only the HireID notification is raised, because there is no formatted companion
                ' for this field.
                If ChangePropertyValue(Of Guid)(ItemModel.HireID, value, "HireID") Then
                    ' Raise any PropertyChanged events or other UI related stuff here


                    Me.RaisePropertyChanged("HireID")

                End If

                ' Modified flags are set even when the identifier did not change.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("HireID", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get the field label for Unique Identifier for record.
    ''' </summary>
    Public ReadOnly Property HireID_Label() As String
        Get

            Dim tmpRet As String = ""

            ' Without a user label, the language lookup for "HireID" is used, with "Hire ID" as
            ' its default text.
            If Not UserGetLabelDsc("HireID", tmpRet) Then
                tmpRet = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return tmpRet


        End Get
    End Property


    ''' <summary>
    ''' Get the field Visibility for Unique Identifier for record.
    ''' </summary>
    Public ReadOnly Property HireID_Visible() As Boolean
        Get
            ' Unlike the other fields, on isDefault the identifier is visible in every view mode,
            ' including Browse. Only an explicit invisible verdict or an unrecognised one hides
            ' it.
            Select Case Me.UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.isInVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.isVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.isDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then

                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Unique Identifier for record.
    ''' </summary>
    Public ReadOnly Property HireID_ToolTip() As String
        Get
            ' This returns the user tooltip as is, and an empty string when none is defined.
            Dim tmpRet As String = UserDefinedToolTip("HireID")
            If tmpRet = "" Then
                tmpRet = ""
            End If
            Return tmpRet
        End Get
    End Property

#End Region
#Region "LeaveReason"


    ''' <summary>
    ''' Get or set the value of  Reason for ending (e.g. Current, left, suspended etc.).
    ''' </summary>
    Public Overrides Property LeaveReason As System.Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' A missing reason on ItemModel is passed through as Nothing rather than converted to
            ' a default Guid.
            If ItemModel IsNot Nothing Then
                ' Return the value directly from the ItemModel
                If ItemModel.LeaveReason.HasValue Then
                    Return ItemModel.LeaveReason

                Else
                    Return Nothing
                End If

            ElseIf Me.LKHireViewModel IsNot Nothing Then
                ' The lookup fallback reads "LeaveReason" as a nullable Guid, so an absent reason
                ' stays Nothing.
                Return Me.LKHireViewModel.GetValue(Of Nullable(Of Guid))("LeaveReason")
            Else
                ' Return a default (or initial) value
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Guid))


            If ItemModel IsNot Nothing Then
                ' Set the value directly to the ItemModel

                Dim oldValue As System.Nullable(Of Guid) = ItemModel.LeaveReason

                If ChangePropertyValue(Of System.Nullable(Of Guid))(ItemModel.LeaveReason, value, "LeaveReason") Then
                    ' Raise any PropertyChanged events or other UI related stuff here


                    Me.RaisePropertyChanged("LeaveReason")
                    ' A change raises both the value notification and LeaveReason_Formatted, so
                    ' any bound display text refreshes too.
                    Me.RaisePropertyChanged("LeaveReason_Formatted")

                End If

                ' As in the other setters, the modified flags and the PropertyModified call happen
                ' even when ChangePropertyValue found no change.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("LeaveReason", oldValue, True)
            End If
        End Set
    End Property
#End Region
End Class
