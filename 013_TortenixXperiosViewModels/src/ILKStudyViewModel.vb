Imports Tortenix.Xperios.Models
''' <summary>
''' Read-only contract over one study. StartDate, EndDate and PaymentDueBy are non-nullable Date
''' values, so each always holds a date.
''' </summary>
Public Interface ILKStudyViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The wrapped model, and the only settable member of this contract.
    ''' </summary>
    Property LKStudyModel As LKStudyModel

    '''<inheritdoc cref="LKStudy.StudyDsc"/>
    ReadOnly Property StudyDsc As String

    '''<inheritdoc cref="LKStudy.StudyCode"/>
    ReadOnly Property StudyCode As String

    '''<inheritdoc cref="LKStudy.ServiceType"/>
    ReadOnly Property ServiceType As Guid

    '''<inheritdoc cref="LKStudy.StartDate"/>
    ReadOnly Property StartDate As Date

    '''<inheritdoc cref="LKStudy.EndDate"/>
    ReadOnly Property EndDate As Date

    '''<inheritdoc cref="LKStudy.AcademicYear"/>
    ReadOnly Property AcademicYear As Guid

    '''<inheritdoc cref="LKStudy.Instructions"/>
    ReadOnly Property Instructions As String

    '''<inheritdoc cref="LKStudy.StudyStatus"/>
    ReadOnly Property StudyStatus As String

    '''<inheritdoc cref="LKStudy.VATCode"/>
    ReadOnly Property VATCode As Guid

    '''<inheritdoc cref="LKStudy.PaymentDueBy"/>
    ReadOnly Property PaymentDueBy As Date

    '''<inheritdoc cref="LKStudy.OfferInstallments"/>
    ReadOnly Property OfferInstallments As Boolean

    '''<inheritdoc cref="LKStudy.Tags"/>
    ReadOnly Property Tags As String

End Interface
