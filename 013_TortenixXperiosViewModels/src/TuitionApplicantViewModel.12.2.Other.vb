' Lines of another version moved out of TuitionApplicantViewModel.12.2.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Every ProgressedFrom_ member reads from ProgressedFrom_TuitionApplicantLK, the earlier
    ''' application this one progressed from, and none of them writes back. Each field comes as a
    ''' value, a caption in _Label, usually a _Visible rule, and for most fields a _Formatted text.
    ''' The hook keys repeat the property name as a string, so they have to be kept in step when a
    ''' property is renamed.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "RemissionAmt")>
    Public ReadOnly Property ProgressedFrom_RemissionAmt As Decimal
        Get
            ' The design-time mock value 1 is non-zero, so the View-mode rule does not hide the
            ' field in a preview.
            If IsDesignMode Then Return 1

            ' The lookup is read once into nLK, so the null test and the field read use the same
            ' object and the lookup property is evaluated only once per get. Each _Formatted and
            ' _Visible call evaluates this getter again, and so resolves the lookup again.
            Dim nLK = ProgressedFrom_TuitionApplicantLK

            If nLK Is Nothing Then
                ' In VB, Nothing converted to Decimal is 0, so a missing earlier application reads
                ' as a zero amount. It cannot be told apart from a stored zero remission, here or
                ' in the _Formatted and _Visible members built on it.
                Return Nothing
            Else
                Return nLK.RemissionAmt
            End If

        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_RemissionAmt_Formatted As String
        Get
            Dim fF = ""
            ' The per-field hook gets the first say. When it returns True, fF is returned with
            ' whatever the hook left in it, and the default format is skipped.
            If UserGetFormattedValue("ProgressedFrom_RemissionAmt", fF) = False Then
                ' With no format provider, "c" uses the thread's current culture, e.g. 12.5 gives
                ' "£12.50" under en-GB. A missing earlier application shows as the zero amount in
                ' that currency, not as blank text.
                fF = String.Format("{0:c}", ProgressedFrom_RemissionAmt)
            End If

            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_RemissionAmt_Label As String
        Get
            Dim fF = ""
            ' A caption from the hook wins. Otherwise the language key is the bare column name,
            ' without the ProgressedFrom_ prefix that the hook key carries.
            If UserGetLabelDsc("ProgressedFrom_RemissionAmt", fF) = False Then
                fF = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_RemissionAmt_Visible As Boolean
        Get
            ' Visibility is decided in a fixed order. An explicit Hide or Show from the hook wins
            ' outright, even for an empty value or outside View mode. Only when the hook returns
            ' neither does the mode-and-value rule below apply.
            Select Case UserCodeCheckVisibility("ProgressedFrom_RemissionAmt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case Else
                    ' Only View mode hides empty fields. Every other mode always shows the field,
                    ' empty or not.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' A zero hides the field in View mode, and zero covers both a stored
                            ' zero and the 0 that stands for a missing earlier application.
                            If ProgressedFrom_RemissionAmt = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "SubsidyAmt")>
    Public ReadOnly Property ProgressedFrom_SubsidyAmt As Decimal
        Get
            If IsDesignMode Then Return 1

            Dim nLK = ProgressedFrom_TuitionApplicantLK

            If nLK Is Nothing Then
                ' A missing earlier application reads as 0 here as well.
                Return Nothing
            Else
                Return nLK.SubsidyAmt
            End If

        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Formatted As String
        Get
            Dim fF = ""
            If UserGetFormattedValue("ProgressedFrom_SubsidyAmt", fF) = False Then
                fF = String.Format("{0:c}", ProgressedFrom_SubsidyAmt)
            End If

            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Label As String
        Get
            Dim fF = ""
            If UserGetLabelDsc("ProgressedFrom_SubsidyAmt", fF) = False Then
                fF = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SubsidyAmt")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If ProgressedFrom_SubsidyAmt = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

        End Get
    End Property
    ''' <summary>
    ''' The editor attribute limits this value to one character. It is shown as stored, with no
    ''' formatted text.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType As String
        Get
            If IsDesignMode Then Return "(SiblingDiscountType Value)"

            Dim nLK = ProgressedFrom_TuitionApplicantLK

            If nLK Is Nothing Then
                Return Nothing
            Else
                Return nLK.SiblingDiscountType
            End If

        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Label As String
        Get
            Dim fF = ""
            If UserGetLabelDsc("ProgressedFrom_SiblingDiscountType", fF) = False Then
                fF = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SiblingDiscountType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If ProgressedFrom_SiblingDiscountType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "SiblingDiscountValue")>
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue As Single
        Get
            If IsDesignMode Then Return 1

            Dim nLK = ProgressedFrom_TuitionApplicantLK

            If nLK Is Nothing Then
                ' Nothing converted to Single is 0, so a missing earlier application reads as a
                ' zero value, as with the Decimal fields.
                Return Nothing
            Else
                Return nLK.SiblingDiscountValue
            End If

        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Formatted As String
        Get
            Dim fF = ""
            If UserGetFormattedValue("ProgressedFrom_SiblingDiscountValue", fF) = False Then
                ' "{0}" prints the plain number with no currency symbol, unlike the Decimal
                ' amounts. For example, 12.5 prints as "12.5", or as "12,5" in a culture that uses
                ' a decimal comma.
                fF = String.Format("{0}", ProgressedFrom_SiblingDiscountValue)
            End If

            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Label As String
        Get
            Dim fF = ""
            If UserGetLabelDsc("ProgressedFrom_SiblingDiscountValue", fF) = False Then
                fF = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SiblingDiscountValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' This is an exact comparison on a Single. Only a value of exactly
                            ' zero hides the field; a tiny non-zero remainder still shows it.
                            If ProgressedFrom_SiblingDiscountValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "SiblingDiscount")>
    Public ReadOnly Property ProgressedFrom_SiblingDiscount As Decimal
        Get
            If IsDesignMode Then Return 1

            Dim nLK = ProgressedFrom_TuitionApplicantLK

            If nLK Is Nothing Then
                Return Nothing
            Else
                Return nLK.SiblingDiscount
            End If

        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Formatted As String
        Get
            Dim fF = ""
            If UserGetFormattedValue("ProgressedFrom_SiblingDiscount", fF) = False Then
                fF = String.Format("{0:c}", ProgressedFrom_SiblingDiscount)
            End If

            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Label As String
        Get
            Dim fF = ""
            If UserGetLabelDsc("ProgressedFrom_SiblingDiscount", fF) = False Then
                fF = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_SiblingDiscount")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If ProgressedFrom_SiblingDiscount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_MultiDiscountType As String
        Get
            If IsDesignMode Then Return "(MultiDiscountType Value)"

            Dim nLK = ProgressedFrom_TuitionApplicantLK

            If nLK Is Nothing Then
                Return Nothing
            Else
                Return nLK.MultiDiscountType
            End If

        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Formatted As String
        Get
            Dim fF = ""
            If UserGetFormattedValue("ProgressedFrom_MultiDiscountType", fF) = False Then
                If ProgressedFrom_MultiDiscountType Is Nothing Then
                    fF = ""
                Else
                    Select Case ProgressedFrom_MultiDiscountType
                        Case Else
                            fF = ""
                    End Select
                End If
            End If

            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Label As String
        Get
            Dim fF = ""
            If UserGetLabelDsc("ProgressedFrom_MultiDiscountType", fF) = False Then
                fF = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_MultiDiscountType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If ProgressedFrom_MultiDiscountType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "MultiDiscountValue")>
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue As Single
        Get
            If IsDesignMode Then Return 1

            Dim nLK = ProgressedFrom_TuitionApplicantLK

            If nLK Is Nothing Then
                Return Nothing
            Else
                Return nLK.MultiDiscountValue
            End If

        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Formatted As String
        Get
            Dim fF = ""
            If UserGetFormattedValue("ProgressedFrom_MultiDiscountValue", fF) = False Then
                fF = String.Format("{0}", ProgressedFrom_MultiDiscountValue)
            End If

            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Label As String
        Get
            Dim fF = ""
            If UserGetLabelDsc("ProgressedFrom_MultiDiscountValue", fF) = False Then
                fF = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_MultiDiscountValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If ProgressedFrom_MultiDiscountValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "MultiDiscount")>
    Public ReadOnly Property ProgressedFrom_MultiDiscount As Decimal
        Get
            If IsDesignMode Then Return 1

            Dim nLK = ProgressedFrom_TuitionApplicantLK

            If nLK Is Nothing Then
                Return Nothing
            Else
                Return nLK.MultiDiscount
            End If

        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscount_Formatted As String
        Get
            Dim fF = ""
            If UserGetFormattedValue("ProgressedFrom_MultiDiscount", fF) = False Then
                fF = String.Format("{0:c}", ProgressedFrom_MultiDiscount)
            End If

            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscount_Label As String
        Get
            Dim fF = ""
            If UserGetLabelDsc("ProgressedFrom_MultiDiscount", fF) = False Then
                fF = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_MultiDiscount")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If ProgressedFrom_MultiDiscount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

        End Get
    End Property
    <VSEditor("tblTuitionApplicant", "LedgerCode")>
    Public ReadOnly Property ProgressedFrom_LedgerCode As Guid?
        Get
            If IsDesignMode Then Return Guid.Empty ' Provisional Mock Data

            Dim nLK = ProgressedFrom_TuitionApplicantLK

            If nLK Is Nothing Then
                Return Nothing
            Else
                Return nLK.LedgerCode
            End If

        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LedgerCode_Label As String
        Get
            Dim fF = ""
            If UserGetLabelDsc("ProgressedFrom_LedgerCode", fF) = False Then
                fF = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return fF
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LedgerCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            If ProgressedFrom_LedgerCode Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

        End Get
    End Property

End Class
