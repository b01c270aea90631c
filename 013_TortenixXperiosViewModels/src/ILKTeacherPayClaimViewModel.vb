' View-model contract over a settable LKTeacherPayClaimModel, exposing a claim's source, session,
' teacher, dates, pay scale point and amounts. PayAmount, TravelAmount and Income are Decimal,
' while TravelDistance is Single and so only approximate.
Imports Tortenix.Xperios.Models
Public Interface ILKTeacherPayClaimViewModel
    Inherits ILKBaseViewModel


    Property LKTeacherPayClaimModel As LKTeacherPayClaimModel

    ReadOnly Property SourceType As Byte
    ReadOnly Property SourceID As Guid
    ReadOnly Property SessionNo As Integer
    ReadOnly Property Subject As String
    ReadOnly Property StartDateTime As Date
    ReadOnly Property TaskResult As Guid?
    ReadOnly Property TeacherID As Guid
    ReadOnly Property PayClaimDate As Date
    ''' <summary>
    ''' Nullable, unlike PayClaimDate, so a claim may have no processed date.
    ''' </summary>
    ReadOnly Property PayClaimProcessed As Date?
    ReadOnly Property TeacherContract As Guid?
    ReadOnly Property PaymentType As String
    ReadOnly Property TravelDistance As Single
    ReadOnly Property PayAmount As Decimal
    ReadOnly Property TravelAmount As Decimal
    ReadOnly Property BackPay As Boolean
    ReadOnly Property PayScale As Guid?
    ReadOnly Property PayScalePoint As Byte
    ReadOnly Property Duration As Integer
    ReadOnly Property ActivityPlanYear As Guid?
    ReadOnly Property DiaryID As Guid?
    ReadOnly Property Income As Decimal


End Interface
