' Holds one activity plan time span row: its plan, academic year, optional rate, discount and
' invoiced amounts, order, summary and status text, and optional confirmed date. ILKRowBaseModel
' sees it as an ID plus an Archive flag.
Imports Tortenix.Core

Public Class LKActivityPlanTimeSpanModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property [ActivityPlanTimeSpan] As Guid

    Public Property [ActivityPlan] As Guid

    Public Property [AcademicYear] As Guid

    Public Property [ActivityRate] As Guid?

    Public Property [Discount] As Decimal

    Public Property [InvoicedAmount] As Decimal

    Public Property [OrderNo] As String

    Public Property [Summary] As String

    Public Property [Status] As String

    Public Property [ConfirmedDate] As DateTime?

    Public Property [Archive] As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' This is a read-only alias of ActivityPlanTimeSpan, so ID always follows that key.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return [ActivityPlanTimeSpan]
        End Get
    End Property
End Class
