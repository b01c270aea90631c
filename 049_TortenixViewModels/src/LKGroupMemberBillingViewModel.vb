' Wraps one group member billing record for display. Each field of the held model is exposed as a
' read-only value with a _Label and a _Visible companion, and money fields also get a _Formatted
' companion. Labels and formatted text first ask user hooks in the base class, then fall back to a
' text lookup or to currency formatting. Visibility turns the base class's per-field setting into
' a Boolean. Every value getter reads the model on each access, so nothing is cached. GetItem
' loads a record through a proxy and stores it in the model property, and until then, or in design
' mode, getters return placeholder values instead of touching a missing model.
Imports System.CodeDom
Imports System.Reflection.Emit
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

''' <summary>
''' Gets the label, formatting and visibility hooks, design-mode handling and
''' GetAbbrv/GetDisplayName from LKBaseViewModel. The interface requires the value properties and
''' the model property. The _Label, _Visible and _Formatted members carry no Implements clause, so
''' they are reachable only through this class.
''' </summary>
Public Class LKGroupMemberBillingViewModel
    Inherits LKBaseViewModel
    Implements ILKGroupMemberBillingViewModel

    ''' <summary>
    ''' Does no setup of its own. The model stays Nothing until GetItem or an outside caller assigns
    ''' it, so every value getter starts on its placeholder branch.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
#Region "Model"
    ''' <summary>
    ''' The only state this class holds, and all value getters read it on every get. It may be
    ''' Nothing, and each getter checks for that before reading it.
    ''' </summary>
    Public Property LKGroupMemberBillingModel As LKGroupMemberBillingModel Implements ILKGroupMemberBillingViewModel.LKGroupMemberBillingModel
#End Region

#Region "Properties"
    ''' <summary>
    ''' Overrides the base identity with the record's own ID. Design mode and a missing model both
    ''' give the all-zero Guid, so an unloaded instance yields a fixed value instead of a null
    ''' dereference.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' OrElse stops at the design-mode test, so in a designer the model is never read, even
            ' when one has been assigned.
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.LKGroupMemberBillingModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the record as a whole. No GroupMemberBilling value property exists, so this key
    ''' is used only for the label and visibility lookups.
    ''' </summary>
    Public ReadOnly Property GroupMemberBilling_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            ' The user hook gets the first say. When it returns True, whatever it left in the
            ' variable is returned as is, even an empty string. Only a False return reaches the
            ' text lookup, which receives the key and the English fallback.
            If UserGetLabelDsc("GroupMemberBilling", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("GroupMemberBilling", "Group Member Billing")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property GroupMemberBilling_Visible As Boolean
        Get
            ' Any CheckVisibilityEnum value other than the three listed drops out of the Select
            ' and is hidden. CheckIfEmpty counts as visible here because there is no value to
            ' test.
            Select Case Me.UserCodeCheckVisibility("GroupMemberBilling")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Plain Guid, not nullable, so an unset key from the model is passed through rather than
    ''' turned into Nothing.
    ''' </summary>
    Public ReadOnly Property GroupMemberID As System.Guid Implements ILKGroupMemberBillingViewModel.GroupMemberID
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.LKGroupMemberBillingModel.GroupMemberID
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            ' Same hook-then-lookup order as every label in this class. Changing the key string
            ' here moves the label to a different text entry and user setting.
            If UserGetLabelDsc("GroupMemberID", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("GroupMemberID", "Group Member ID")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            ' Guid fields are never tested for emptiness. Under CheckIfEmpty this field shows even
            ' when its Guid is all zeros, unlike the numeric and string fields further down.
            Select Case Me.UserCodeCheckVisibility("GroupMemberID")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Holds a Guid key for the academic year. The readable text and the number come separately
    ''' through AcademicYearDsc and AcademicYearNo.
    ''' </summary>
    Public ReadOnly Property AcademicYear As System.Guid Implements ILKGroupMemberBillingViewModel.AcademicYear
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.LKGroupMemberBillingModel.AcademicYear
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("AcademicYear", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' As with the other Guid fields, CheckIfEmpty never hides this one.
            Select Case Me.UserCodeCheckVisibility("AcademicYear")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Guid key of the debtor, passed straight from the model with the same design-mode placeholder
    ''' as the other keys.
    ''' </summary>
    Public ReadOnly Property Debtor As System.Guid Implements ILKGroupMemberBillingViewModel.Debtor
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.LKGroupMemberBillingModel.Debtor
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("Debtor", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' Only Hidden or an unlisted setting hides the debtor field. Visible and CheckIfEmpty
            ' both show it.
            Select Case Me.UserCodeCheckVisibility("Debtor")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode or a missing model gives 1, not 0. A designer therefore shows a non-zero sample,
    ''' and CheckIfEmpty keeps the field visible there.
    ''' </summary>
    Public ReadOnly Property Cost As System.Decimal Implements ILKGroupMemberBillingViewModel.Cost
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return Decimal.One
            End If

            Return Me.LKGroupMemberBillingModel.Cost
        End Get
    End Property

    ''' <summary>
    ''' The user formatting hook wins when it returns True. Otherwise the amount is formatted as
    ''' currency for the current culture.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim userFormatted As String = ""
            If UserGetFormattedValue("Cost", userFormatted) = False Then
                ' The "c" specifier uses the current culture's currency symbol and decimals. Under
                ' en-US, for example, 12.5 becomes $12.50 and -3 becomes -$3.00, and the
                ' design-mode 1 shows as $1.00.
                userFormatted = String.Format("{0:c}", Cost)
            End If
            Return userFormatted
        End Get
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("Cost", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("Cost", "Cost")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Cost")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' An amount of 0 or 0.00 counts as empty and hides the field. Any non-zero
                    ' value shows it, a negative one such as -5 included.
                    If Cost = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode and a missing model give a bracketed placeholder instead of an empty string, so
    ''' CheckIfEmpty keeps the field visible in a designer.
    ''' </summary>
    Public ReadOnly Property DiscountDsc As String Implements ILKGroupMemberBillingViewModel.DiscountDsc
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return "(DiscountDsc Value)"
            End If

            Return Me.LKGroupMemberBillingModel.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("DiscountDsc", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("DiscountDsc", "Discount")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountDsc")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' VB string equality treats Nothing as equal to "", so a Nothing description
                    ' from the model hides the field just as an empty one does.
                    If DiscountDsc = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Money amount taken from the model as stored. This class does not derive it from Cost or
    ''' DiscountDsc.
    ''' </summary>
    Public ReadOnly Property Discount As System.Decimal Implements ILKGroupMemberBillingViewModel.Discount
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return Decimal.One
            End If

            Return Me.LKGroupMemberBillingModel.Discount
        End Get
    End Property

    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim userFormatted As String = ""
            If UserGetFormattedValue("Discount", userFormatted) = False Then
                ' Uses the same current-culture currency formatting as Cost_Formatted, so a user
                ' hook for "Discount" overrides only this field.
                userFormatted = String.Format("{0:c}", Discount)
            End If
            Return userFormatted
        End Get
    End Property

    Public ReadOnly Property Discount_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("Discount", customControlLabelDsc) = False Then
                ' Both Discount and DiscountDsc fall back to the caption "Discount". They show the
                ' same label unless the text lookup or the user hook tells them apart.
                customControlLabelDsc = EnsembleViewModel.GetTextString("Discount", "Discount")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Discount")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' A discount of exactly 0 hides the field under CheckIfEmpty. A value such as
                    ' 0.01 still shows it.
                    If Discount = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable key. Nothing means no first bursary, and that emptiness drives Bursary1_Visible
    ''' under CheckIfEmpty.
    ''' </summary>
    Public ReadOnly Property Bursary1 As System.Nullable(Of System.Guid) Implements ILKGroupMemberBillingViewModel.Bursary1
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                ' The design-mode placeholder is a Nullable that has a value. Bursary1_Visible
                ' therefore shows the field in a designer even under CheckIfEmpty.
                Return New System.Nullable(Of System.Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If

            ' When the model holds a value it is returned unchanged. Otherwise an empty Nullable
            ' is returned, so callers never see a Guid they did not store.
            If Me.LKGroupMemberBillingModel.Bursary1.HasValue Then
                Return Me.LKGroupMemberBillingModel.Bursary1
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("Bursary1", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' Only an absent value hides the field. An assigned Guid, including one of all
                    ' zeros, counts as present and shows.
                    If Me.Bursary1.HasValue = False Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read and tested apart from Bursary1. The amount can be visible while Bursary1 is empty, or
    ''' the other way round.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt As System.Decimal Implements ILKGroupMemberBillingViewModel.Bursary1Amt
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return Decimal.One
            End If

            Return Me.LKGroupMemberBillingModel.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim userFormatted As String = ""
            ' A hook result keyed "Bursary1Amt" overrides only this amount. Otherwise it gets the
            ' same currency format as the other money fields.
            If UserGetFormattedValue("Bursary1Amt", userFormatted) = False Then
                userFormatted = String.Format("{0:c}", Bursary1Amt)
            End If
            Return userFormatted
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("Bursary1Amt", customControlLabelDsc) = False Then
                ' The English fallback text is used exactly as written whenever neither the user
                ' hook nor the text lookup supplies one.
                customControlLabelDsc = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1Amt")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' A zero amount hides the field under CheckIfEmpty, whatever Bursary1 holds.
                    If Bursary1Amt = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second bursary key, handled like Bursary1: a Nullable placeholder with a value in design
    ''' mode, and the model's value or Nothing otherwise.
    ''' </summary>
    Public ReadOnly Property Bursary2 As System.Nullable(Of System.Guid) Implements ILKGroupMemberBillingViewModel.Bursary2
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return New System.Nullable(Of System.Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If

            ' The model's Nullable passes through only when it has a value. Otherwise Nothing is
            ' returned.
            If Me.LKGroupMemberBillingModel.Bursary2.HasValue Then
                Return Me.LKGroupMemberBillingModel.Bursary2
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("Bursary2", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' Visibility depends only on whether the Nullable has a value, not on which
                    ' Guid it holds.
                    If Me.Bursary2.HasValue = False Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amount for the second bursary. Design mode or a missing model gives 1, so the field shows as
    ''' $1.00 under en-US formatting.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt As System.Decimal Implements ILKGroupMemberBillingViewModel.Bursary2Amt
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return Decimal.One
            End If

            Return Me.LKGroupMemberBillingModel.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim userFormatted As String = ""
            If UserGetFormattedValue("Bursary2Amt", userFormatted) = False Then
                userFormatted = String.Format("{0:c}", Bursary2Amt)
            End If
            Return userFormatted
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("Bursary2Amt", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2Amt")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' Zero hides the field under CheckIfEmpty. This test is separate from
                    ' Bursary2_Visible, so each bursary field is judged on its own value.
                    If Bursary2Amt = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Optional remission key, following the same Nullable rules as the two bursary keys.
    ''' </summary>
    Public ReadOnly Property Remission As System.Nullable(Of System.Guid) Implements ILKGroupMemberBillingViewModel.Remission
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return New System.Nullable(Of System.Guid)(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If

            ' Only a model value that is present is returned. An absent one comes back as Nothing,
            ' which Remission_Visible treats as empty.
            If Me.LKGroupMemberBillingModel.Remission.HasValue Then
                Return Me.LKGroupMemberBillingModel.Remission
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("Remission", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("Remission", "Remission")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' Under CheckIfEmpty the field hides only when no Guid is assigned.
                    If Me.Remission.HasValue = False Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Remission money amount, tested independently of whether the Remission key itself is set.
    ''' </summary>
    Public ReadOnly Property RemissionAmt As System.Decimal Implements ILKGroupMemberBillingViewModel.RemissionAmt
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return Decimal.One
            End If

            Return Me.LKGroupMemberBillingModel.RemissionAmt
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Dim userFormatted As String = ""
            If UserGetFormattedValue("RemissionAmt", userFormatted) = False Then
                ' Falls back to current-culture currency text. A user hook keyed "RemissionAmt"
                ' can replace the text entirely.
                userFormatted = String.Format("{0:c}", RemissionAmt)
            End If
            Return userFormatted
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("RemissionAmt", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("RemissionAmt", "Remission Amt")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RemissionAmt")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' An amount of 0 hides the field under CheckIfEmpty. A negative amount such as
                    ' -10 is non-zero and stays visible.
                    If RemissionAmt = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Goods value, taken from the model as stored. Nothing here sums Cost, Discount or the bursary
    ''' amounts into it.
    ''' </summary>
    Public ReadOnly Property GoodsValue As System.Decimal Implements ILKGroupMemberBillingViewModel.GoodsValue
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return Decimal.One
            End If

            Return Me.LKGroupMemberBillingModel.GoodsValue
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim userFormatted As String = ""
            If UserGetFormattedValue("GoodsValue", userFormatted) = False Then
                ' Under en-US a goods value of 1234.5 becomes $1,234.50, grouping separator
                ' included, unless the user hook supplies text.
                userFormatted = String.Format("{0:c}", GoodsValue)
            End If
            Return userFormatted
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("GoodsValue", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GoodsValue")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' Only an exact zero counts as empty under CheckIfEmpty.
                    If GoodsValue = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Single rather than a Decimal, and it has no _Formatted companion, so a view shows the raw
    ''' number. The design-mode Integer 1 widens to 1.0.
    ''' </summary>
    Public ReadOnly Property VATRate As System.Single Implements ILKGroupMemberBillingViewModel.VATRate
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return 1
            End If

            Return Me.LKGroupMemberBillingModel.VATRate
        End Get
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("VATRate", customControlLabelDsc) = False Then
                ' The fallback caption "VATRate" has no space, unlike most captions here. It is
                ' used exactly as written when the lookup supplies nothing.
                customControlLabelDsc = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATRate")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' An exact floating-point comparison. 0.0 hides the field, while a tiny rate
                    ' such as 0.0001 is non-zero and shows.
                    If VATRate = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Taken from the model as stored. This class does not derive it from VATRate or GoodsValue.
    ''' </summary>
    Public ReadOnly Property VATValue As System.Decimal Implements ILKGroupMemberBillingViewModel.VATValue
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return Decimal.One
            End If

            Return Me.LKGroupMemberBillingModel.VATValue
        End Get
    End Property

    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim userFormatted As String = ""
            If UserGetFormattedValue("VATValue", userFormatted) = False Then
                ' A VAT value of 20 becomes $20.00 under en-US unless the user hook keyed
                ' "VATValue" returns True.
                userFormatted = String.Format("{0:c}", VATValue)
            End If
            Return userFormatted
        End Get
    End Property

    Public ReadOnly Property VATValue_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("VATValue", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATValue")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' A VAT value of 0 hides the field under CheckIfEmpty, even when
                    ' VATRate_Visible shows a non-zero rate.
                    If VATValue = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text form of the academic year. In design mode or without a model it returns a non-empty
    ''' placeholder, so CheckIfEmpty shows it in a designer.
    ''' </summary>
    Public ReadOnly Property AcademicYearDsc As String Implements ILKGroupMemberBillingViewModel.AcademicYearDsc
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return "(AcademicYearDsc Value)"
            End If

            Return Me.LKGroupMemberBillingModel.AcademicYearDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearDsc_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("AcademicYearDsc", customControlLabelDsc) = False Then
                ' Shares the fallback caption "Academic Year" with the AcademicYear key property.
                ' Only the lookup or the user hook can make their labels differ.
                customControlLabelDsc = EnsembleViewModel.GetTextString("AcademicYearDsc", "Academic Year")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYearDsc")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' As with DiscountDsc, a Nothing string from the model equals "" here and
                    ' hides the field.
                    If AcademicYearDsc = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer form of the academic year. Design mode or a missing model gives 1, which
    ''' CheckIfEmpty treats as present.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo As System.Int32 Implements ILKGroupMemberBillingViewModel.AcademicYearNo
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return 1
            End If

            Return Me.LKGroupMemberBillingModel.AcademicYearNo
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("AcademicYearNo", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("AcademicYearNo", "Academic Year No")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYearNo")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' A year number of 0 is taken as unset and hides the field under CheckIfEmpty.
                    ' Negative numbers would show.
                    If AcademicYearNo = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Transaction number. Its placeholder of 1 keeps it visible in a designer under CheckIfEmpty.
    ''' </summary>
    Public ReadOnly Property TransNo As System.Int32 Implements ILKGroupMemberBillingViewModel.TransNo
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return 1
            End If

            Return Me.LKGroupMemberBillingModel.TransNo
        End Get
    End Property

    Public ReadOnly Property TransNo_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("TransNo", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property TransNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransNo")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' Zero marks the number as empty. Any other Int32 value, negatives included,
                    ' shows the field.
                    If TransNo = 0 Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Transaction key, handled like the other plain Guid fields, with the all-zero placeholder
    ''' when no model is available.
    ''' </summary>
    Public ReadOnly Property TransID As System.Guid Implements ILKGroupMemberBillingViewModel.TransID
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupMemberBillingModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.LKGroupMemberBillingModel.TransID
        End Get
    End Property

    Public ReadOnly Property TransID_Label As String
        Get
            Dim customControlLabelDsc As String = ""
            If UserGetLabelDsc("TransID", customControlLabelDsc) = False Then
                customControlLabelDsc = EnsembleViewModel.GetTextString("TransID", "Trans ID")
            End If
            Return customControlLabelDsc
        End Get
    End Property

    Public ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransID")
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Global.Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckIfEmpty
                    ' Like every plain Guid field here, the transaction key is never hidden by
                    ' CheckIfEmpty.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Abbreviation shown for this item. It prefers the base class's stored abbreviation and only
    ''' then derives one from DisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim out As String = Me.GetAbbrv()
            ' VB string equality also treats Nothing as "", so a missing abbreviation from
            ' GetAbbrv takes the fallback path too.
            If out = "" Then
                ' Changing DisplayName changes this fallback, because the abbreviation is computed
                ' from whatever DisplayName returns at that moment.
                out = CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Passes the base class's display name through without change. AbbrvDsc depends on it whenever
    ''' GetAbbrv returns nothing.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim out As String = Me.GetDisplayName()
            Return out
        End Get
    End Property


#End Region

#Region "Lookups And Fk Models"

#End Region

#Region "Lookups Or Fk Values"

#End Region

#Region "One to Many"

#End Region

#Region "Foreign Keys"

#End Region

#Region "Item Control Functions"

    ''' <summary>
    ''' Loads the record for the given ID into the model property. The result reports either the
    ''' proxy's failure or a fresh reply after success.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        ' A new proxy is made on every call, and nothing from it is kept once the call finishes.
        Dim proxy As New GroupMemberBillingProxy()

        ' Awaited, so the model is replaced only after the reply has arrived.
        Dim rply As ServerLKModelReplyContext(Of LKGroupMemberBillingModel) = Await proxy.GroupMemberBillingLookupItemAsync(ID, False)

        ' On failure the model is left as it was, so the previous record or Nothing stays in
        ' place. The typed reply is converted to the plain reply type for the caller.
        If Not rply.Success Then Return rply.ToServerReplyContext()

        ' Replaces the single record that every value, formatted and visibility property reads on
        ' its next get.
        Me.LKGroupMemberBillingModel = rply.Model

        ' After success a newly constructed reply is returned instead of the proxy's reply, so the
        ' caller gets none of the proxy reply's details.
        Return New ServerReplyContext()

    End Function
#End Region

End Class
