' Supplies the display label, visibility flag and tooltip for an invoice line's sibling discount
' value. Each property is read-only and recomputes its answer from user settings on every read,
' with no shared state between them.
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel

    Public ReadOnly Property SiblingDiscountValue_Label As String
        Get
            Dim strReturn As String = ""
            ' If UserGetLabelDsc returns True, strReturn is returned as it stands after the call;
            ' only on False is the language lookup used, with "Sibling Discount Value" as its
            ' default text.
            If Me.UserGetLabelDsc("SiblingDiscountValue", strReturn) = False Then
                strReturn = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return strReturn
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountValue_Visible As Boolean
        Get
            ' Hidden and Visible give fixed answers, Conditional depends on the view mode and the
            ' value, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("SiblingDiscountValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Search view always shows the field, even at zero; in any other view a value
                    ' of 0 hides it while, say, 2.5 shows it.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        '   Hide if no value to show in other views.
                        Return (Not SiblingDiscountValue = 0)
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountValue_ToolTip As String
        Get
            ' An empty user-defined tooltip stays empty, so no default tooltip text is supplied.
            Dim strToolTip As String = UserDefinedToolTip("SiblingDiscountValue")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property


#Region " Property : SourceID "





#End Region

#Region " Property : SourceType "


#Region " Property : SourceType_Manual "


#End Region

#Region " Property : SourceType_TuitionCharge "



#End Region

#Region " Property : SourceType_Audition "



#End Region

#Region " Property : SourceType_EventCharge "



#End Region

#Region " Property : SourceType_StudyCharge "



#End Region

#Region " Property : SourceType_ExamSessionCharge "



#End Region

#Region " Property : SourceType_GroupMembershipExtra "



#End Region

#Region " Property : SourceType_EventExtra "



#End Region

#Region " Property : SourceType_ExamSessionAccompanist "



#End Region

#Region " Property : SourceType_DeliveryCharge "



#End Region

#Region " Property : SourceType_GroupMembership "



#End Region

#Region " Property : SourceType_HireCharge "



#End Region

#Region " Property : SourceType_SchoolContract "



#End Region

#Region " Property : SourceType_TuitionSubsidy "



#End Region

#Region " Property : SourceType_HireSubsidy "



#End Region

#End Region


#Region " Property: Subsidy "


#End Region


End Class
