Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public MustInherit Class PupilActivityViewModel

#Region " Properties "

    ''' <summary>
    ''' The activity's service type lookup; each activity type reads it from its own service type
    ''' foreign key.
    ''' </summary>
    Protected Friend MustOverride ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel Implements IPupilActivityViewModel.LKServiceTypeViewModel

    ''' <summary>
    ''' The service type's category; with no service type lookup this is the enum's zero value.
    ''' </summary>
    Protected Friend Overridable ReadOnly Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum Implements IPupilActivityViewModel.ServiceTypeCategory
        Get
            If LKServiceTypeViewModel IsNot Nothing Then
                Return CType(LKServiceTypeViewModel.ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)
            End If
            Return Nothing
        End Get
    End Property

    Public Overridable ReadOnly Property DiscountCodeAmt_Label As String
    Public Overridable ReadOnly Property DiscountCodeAmt_ToolTip As String
    Public Overridable ReadOnly Property DiscountCodeAmt_Visible As Boolean

    Public Overridable ReadOnly Property GoodsValue_ToolTip As String

    Public Overridable Property MultiDiscountType As String
    Public Overridable ReadOnly Property MultiDiscountType_Label As String
    Public Overridable ReadOnly Property MultiDiscountType_ToolTip As String
    Public Overridable ReadOnly Property MultiDiscountType_Visible As Boolean

    Public Overridable Property MultiDiscountValue As Single
    Public Overridable ReadOnly Property MultiDiscountValue_Label As String
    Public Overridable ReadOnly Property MultiDiscountValue_ToolTip As String
    Public Overridable ReadOnly Property MultiDiscountValue_Visible As Boolean

    Public Overridable ReadOnly Property RemissionAmt_Label As String
    Public Overridable ReadOnly Property RemissionAmt_ToolTip As String
    Public Overridable ReadOnly Property RemissionAmt_Visible As Boolean

    Public Overridable Property SiblingDiscountType As String
    Public Overridable ReadOnly Property SiblingDiscountType_Label As String
    Public Overridable ReadOnly Property SiblingDiscountType_ToolTip As String
    Public Overridable ReadOnly Property SiblingDiscountType_Visible As Boolean

    Public Overridable Property SiblingDiscountValue As Single
    Public Overridable ReadOnly Property SiblingDiscountValue_Label As String
    Public Overridable ReadOnly Property SiblingDiscountValue_ToolTip As String
    Public Overridable ReadOnly Property SiblingDiscountValue_Visible As Boolean

    Public Overridable Property StartDate As Date? Implements IPupilActivityViewModel.StartDate

    Public Overridable ReadOnly Property SubsidyAmt_Label As String
    Public Overridable ReadOnly Property SubsidyAmt_ToolTip As String
    Public Overridable ReadOnly Property SubsidyAmt_Visible As Boolean

    Public Overridable Property VATRate As Single
    Public Overridable ReadOnly Property VATRate_Label As String
    Public Overridable ReadOnly Property VATRate_ToolTip As String
    Public Overridable ReadOnly Property VATRate_Visible As Boolean

    Public Overridable ReadOnly Property VATValue_Label As String
    Public Overridable ReadOnly Property VATValue_ToolTip As String
    Public Overridable ReadOnly Property VATValue_Visible As Boolean

#End Region

#Region " Functions "

    ''' <summary>
    ''' Works out the activity's fees for the given academic year term (all terms when Nothing).
    ''' </summary>
    Protected Friend MustOverride Function CalculateValuesAsync(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput)) Implements IPupilActivityViewModel.CalculateValuesAsync

#End Region

End Class
