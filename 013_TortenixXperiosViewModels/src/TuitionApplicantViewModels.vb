Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class TuitionApplicantViewModel
    Inherits Tortenix.Xperios.ViewModels.PupilActivityViewModel

#Region "Business Fields"

#Region "Transfered From Fields"

#Region "VATCode"

    ''' <summary>
    ''' Every transferred field repeats one pattern: a read-only value taken from the earlier
    ''' record, plus a Label, usually a Formatted text, and a Visible rule. Each of these checks a
    ''' user hook by the TransferedFrom_ name before falling back to the default.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_VATCode_Label As String
        Get
            Dim sResult As String = ""
            ' The lookup runs only when the hook returns False. When it returns True, whatever
            ' sResult then holds is returned as is, even an empty string.
            If Not UserGetLabelDsc("TransferedFrom_VATCode", sResult) Then
                ' The language key is the bare column name, while the hook receives the
                ' TransferedFrom_ name. User code can therefore give this copy of the field its
                ' own label without changing the key.
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VATCode_Visible() As Boolean
        Get
            ' The user hook decides first. Hide or Show is final in every view mode. Any other
            ' result falls through to the default rule: in View mode an empty value hides the
            ' field, and in every other mode the field shows even when empty. Every Visible
            ' property below has this shape, and only the test for "empty" differs.
            Select Case UserCodeCheckVisibility("TransferedFrom_VATCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    ' Outside View mode this check is skipped, so empty values still show.
                    ' Changing that would alter every editing screen that uses this model.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Only HasValue is tested. Any value that is present, whatever it is,
                        ' keeps the field visible in View mode.
                        If Not Me.TransferedFrom_VATCode.HasValue Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "VATRate"

    ''' <summary>
    ''' The attribute ties this read-only property to the VATRate column of tblTuitionApplicant. The
    ''' value comes only from the linked earlier record, and there is no setter.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTuitionApplicant", "VATRate")>
    Public ReadOnly Property TransferedFrom_VATRate() As Single
        Get
            ' Design mode returns 1 so the field shows a nonzero sample, which also passes the
            ' zero test in the Visible rule.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing earlier record yields 0, so in View mode it looks the same as a stored
                ' rate of 0, and both hide the field.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, 0, Me.TransferedFrom_TuitionApplicantLK.VATRate)

            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VATRate_Formatted() As String
        Get
            Dim sResult As String = ""
            ' User code sees only this string. It must stay in step with the property name, or
            ' overrides keyed on the old name stop matching and the default format comes back.
            If Not UserGetFormattedValue("TransferedFrom_VATRate", sResult) Then
                ' Plain "{0}", not currency: a rate of 20 shows as "20" and 12.5 as "12.5", using
                ' the current culture's decimal separator. No percent sign or scaling is added, so
                ' the text shows the rate in whatever scale it is stored.
                sResult = String.Format("{0}", Me.TransferedFrom_VATRate)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VATRate_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_VATRate", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_VATRate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' This is an exact comparison on a Single. Only a rate of exactly 0 hides
                        ' the field; 0.001 still shows.
                        If Me.TransferedFrom_VATRate = 0 Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "Fee"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "Fee")>
    Public ReadOnly Property TransferedFrom_Fee() As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing earlier record gives 0, so in View mode it is indistinguishable from a
                ' real zero fee.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, 0, Me.TransferedFrom_TuitionApplicantLK.Fee)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_Fee_Formatted() As String
        Get
            Dim sResult As String = ""
            If Not UserGetFormattedValue("TransferedFrom_Fee", sResult) Then
                ' "c" formats with the current culture's currency symbol, grouping and decimals.
                ' For example, 1500 under en-GB gives "£1,500.00". A zero fee still formats as a
                ' currency zero; hiding it is left to the Visible rule.
                sResult = String.Format("{0:c}", Me.TransferedFrom_Fee)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Fee_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Fee", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Fee_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Fee")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Exact zero test on a Decimal. Any nonzero amount, including a negative
                        ' one, keeps the field visible.
                        If Me.TransferedFrom_Fee = 0 Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "Bursary1"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "Bursary1")>
    Public ReadOnly Property TransferedFrom_Bursary1() As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' Design mode returns a Guid rather than Nothing, so HasValue is true and the
                ' field is not hidden by its own View-mode rule while it is being laid out.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' One branch of If is Nothing and the other is Guid?, so the result is a Guid?
                ' that has no value when there is no earlier record. The Visible rule treats that
                ' as empty.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, Nothing, Me.TransferedFrom_TuitionApplicantLK.Bursary1)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_Bursary1_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Bursary1", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Bursary1")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Each field is judged on its own value. A record with a Bursary1 id and a
                        ' zero Bursary1Amt shows the id but hides the amount in View mode, and the
                        ' reverse also holds.
                        If Not Me.TransferedFrom_Bursary1.HasValue Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "Bursary1Amt"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "Bursary1Amt")>
    Public ReadOnly Property TransferedFrom_Bursary1Amt() As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, 0, Me.TransferedFrom_TuitionApplicantLK.Bursary1Amt)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_Bursary1Amt_Formatted() As String
        Get
            Dim sResult As String = ""
            If Not UserGetFormattedValue("TransferedFrom_Bursary1Amt", sResult) Then
                ' Same currency format as Fee: 250.5 under en-GB gives "£250.50".
                sResult = String.Format("{0:c}", Me.TransferedFrom_Bursary1Amt)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary1Amt_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Bursary1Amt", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Bursary1Amt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Bursary1Amt is checked independently of Bursary1, so an amount can show
                        ' without its bursary id.
                        If Me.TransferedFrom_Bursary1Amt = 0 Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "Bursary2"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "Bursary2")>
    Public ReadOnly Property TransferedFrom_Bursary2() As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, Nothing, Me.TransferedFrom_TuitionApplicantLK.Bursary2)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_Bursary2_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Bursary2", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Bursary2")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Same HasValue test as Bursary1. No Bursary2 id on the earlier record, or
                        ' no earlier record at all, hides it in View mode.
                        If Not Me.TransferedFrom_Bursary2.HasValue Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "Bursary2Amt"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "Bursary2Amt")>
    Public ReadOnly Property TransferedFrom_Bursary2Amt() As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, 0, Me.TransferedFrom_TuitionApplicantLK.Bursary2Amt)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_Bursary2Amt_Formatted() As String
        Get
            Dim sResult As String = ""
            If Not UserGetFormattedValue("TransferedFrom_Bursary2Amt", sResult) Then
                sResult = String.Format("{0:c}", Me.TransferedFrom_Bursary2Amt)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary2Amt_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Bursary2Amt", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Bursary2Amt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        If Me.TransferedFrom_Bursary2Amt = 0 Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "Remission"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "Remission")>
    Public ReadOnly Property TransferedFrom_Remission() As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing, not an empty Guid, when there is no earlier record, so HasValue is
                ' false and View mode hides the field.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, Nothing, Me.TransferedFrom_TuitionApplicantLK.Remission)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_Remission_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Remission", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Remission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Remission")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        If Not Me.TransferedFrom_Remission.HasValue Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "RemissionAmt"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "RemissionAmt")>
    Public ReadOnly Property TransferedFrom_RemissionAmt() As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The default is 0 with no earlier record. The Visible rule below then hides the
                ' field in View mode.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, 0, Me.TransferedFrom_TuitionApplicantLK.RemissionAmt)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_RemissionAmt_Formatted() As String
        Get
            Dim sResult As String = ""
            If Not UserGetFormattedValue("TransferedFrom_RemissionAmt", sResult) Then
                sResult = String.Format("{0:c}", Me.TransferedFrom_RemissionAmt)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_RemissionAmt_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_RemissionAmt", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_RemissionAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_RemissionAmt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        If Me.TransferedFrom_RemissionAmt = 0 Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "Subsidy"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "Subsidy")>
    Public ReadOnly Property TransferedFrom_Subsidy() As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The Subsidy id follows the same pattern as Bursary1 and Remission: no value
                ' means hidden in View mode.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, Nothing, Me.TransferedFrom_TuitionApplicantLK.Subsidy)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_Subsidy_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Subsidy", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Subsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Subsidy")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        If Not Me.TransferedFrom_Subsidy.HasValue Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "SubsidyAmt"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "SubsidyAmt")>
    Public ReadOnly Property TransferedFrom_SubsidyAmt() As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' This is 0 when the earlier record is missing, which is the same as a stored zero
                ' for both display and visibility.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, 0, Me.TransferedFrom_TuitionApplicantLK.SubsidyAmt)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_SubsidyAmt_Formatted() As String
        Get
            Dim sResult As String = ""
            If Not UserGetFormattedValue("TransferedFrom_SubsidyAmt", sResult) Then
                sResult = String.Format("{0:c}", Me.TransferedFrom_SubsidyAmt)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SubsidyAmt_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_SubsidyAmt", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SubsidyAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_SubsidyAmt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        If Me.TransferedFrom_SubsidyAmt = 0 Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "DiscountDsc"

    ''' <summary>
    ''' The attribute carries a limit of 255. The getter passes the stored text through without
    ''' cutting it.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_DiscountDsc() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so the View-mode blank test does not hide the
                ' field in design mode.
                Return "(DiscountDsc Value)"
            Else
                ' Returns Nothing rather than "" when there is no earlier record. The Visible rule
                ' below treats both the same.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, Nothing, Me.TransferedFrom_TuitionApplicantLK.DiscountDsc)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_DiscountDsc_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_DiscountDsc", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DiscountDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' In VB, comparing a string to "" with = treats Nothing as equal to "". So
                        ' when there is no earlier record, and this property returns Nothing, the
                        ' field hides in View mode just as a blank description would. Switching to
                        ' String.Equals or Is Nothing would split those two cases.
                        If Me.TransferedFrom_DiscountDsc = "" Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "Discount"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property TransferedFrom_Discount() As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Discount is a Decimal amount, separate from the DiscountDsc text. Each has its
                ' own visibility test, so the description can show while the amount hides.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, 0, Me.TransferedFrom_TuitionApplicantLK.Discount)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_Discount_Formatted() As String
        Get
            Dim sResult As String = ""
            If Not UserGetFormattedValue("TransferedFrom_Discount", sResult) Then
                ' Currency format again: 75 under en-GB gives "£75.00".
                sResult = String.Format("{0:c}", Me.TransferedFrom_Discount)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Discount_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Discount", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Discount")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        If Me.TransferedFrom_Discount = 0 Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "SiblingDiscountType"

    ''' <summary>
    ''' The attribute carries a limit of 1. The getter returns the record's text without checking
    ''' its length.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblTuitionApplicant", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_SiblingDiscountType() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(SiblingDiscountType Value)"
            Else
                ' Nothing when there is no earlier record, which the View-mode test treats as
                ' blank.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, Nothing, Me.TransferedFrom_TuitionApplicantLK.SiblingDiscountType)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_SiblingDiscountType_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_SiblingDiscountType", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SiblingDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_SiblingDiscountType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' The same Nothing-equals-"" rule applies here. A missing earlier record
                        ' and a blank type both hide the field in View mode.
                        If Me.TransferedFrom_SiblingDiscountType = "" Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "SiblingDiscountValue"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "SiblingDiscountValue")>
    Public ReadOnly Property TransferedFrom_SiblingDiscountValue() As Single
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, 0, Me.TransferedFrom_TuitionApplicantLK.SiblingDiscountValue)

            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Formatted() As String
        Get
            Dim sResult As String = ""
            If Not UserGetFormattedValue("TransferedFrom_SiblingDiscountValue", sResult) Then
                ' A Single shown with plain "{0}" rather than currency, unlike SiblingDiscount
                ' below. For example, 7.5 shows as "7.5" in a culture that uses a dot separator.
                sResult = String.Format("{0}", Me.TransferedFrom_SiblingDiscountValue)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_SiblingDiscountValue", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_SiblingDiscountValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Exact zero test on a Single. Only a stored 0, or a missing earlier
                        ' record, hides the field.
                        If Me.TransferedFrom_SiblingDiscountValue = 0 Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#Region "SiblingDiscount"

    <Tortenix.Core.VSEditor("tblTuitionApplicant", "SiblingDiscount")>
    Public ReadOnly Property TransferedFrom_SiblingDiscount() As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The default is 0 when there is no earlier record, matching the other amount
                ' fields.
                Return If(Me.TransferedFrom_TuitionApplicantLK Is Nothing, 0, Me.TransferedFrom_TuitionApplicantLK.SiblingDiscount)

            End If
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_SiblingDiscount_Formatted() As String
        Get
            Dim sResult As String = ""
            If Not UserGetFormattedValue("TransferedFrom_SiblingDiscount", sResult) Then
                ' Currency format, so 120 under en-GB gives "£120.00". This differs from
                ' SiblingDiscountValue, which is shown without a currency symbol.
                sResult = String.Format("{0:c}", Me.TransferedFrom_SiblingDiscount)
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SiblingDiscount_Label As String
        Get
            Dim sResult As String = ""
            If Not UserGetLabelDsc("TransferedFrom_SiblingDiscount", sResult) Then
                sResult = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If

            Return sResult
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_SiblingDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_SiblingDiscount")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Else

                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        If Me.TransferedFrom_SiblingDiscount = 0 Then
                            Return False
                        End If

                    End If
            End Select

            Return True
        End Get
    End Property


#End Region

#End Region

#End Region

End Class
