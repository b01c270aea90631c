Imports Tortenix.Xperios.Models
''' <summary>
''' Builds on ILKPupilActivityViewModel rather than ILKBaseViewModel directly, so the
''' pupil-activity members come with it. The last four members take their documentation from
''' LKStudy and LKServiceType, not from LKStudyMemberModel.
''' </summary>
Public Interface ILKStudyMemberViewModel
    Inherits ILKPupilActivityViewModel
    ''' <summary>
    ''' The LKStudyMemberModel for which this class acts as a viewmodel
    '''  Associated Model
    ''' </summary>
    Property LKStudyMemberModel As LKStudyMemberModel

    '''<inheritdoc cref="LKStudyMemberModel.Study"/>
    ReadOnly Property Study As Guid

    '''<inheritdoc cref="LKStudyMemberModel.AuditionApplicant"/>
    ReadOnly Property AuditionApplicant As Guid?

    '''<inheritdoc cref="LKStudyMemberModel.Notes"/>
    ReadOnly Property Notes As String

    '''<inheritdoc cref="LKStudyMemberModel.AcceptDate"/>
    ReadOnly Property AcceptDate As Date?

    '''<inheritdoc cref="LKStudyMemberModel.OfferInfo"/>
    ReadOnly Property OfferInfo As String

    '''<inheritdoc cref="LKStudyMemberModel.PreviousStudyMember"/>
    ReadOnly Property PreviousStudyMember As Guid?

    '''<inheritdoc cref="LKStudy.StudyDsc"/>
    ReadOnly Property StudyDsc As String

    '''<inheritdoc cref="LKStudy.AcademicYear"/>
    ReadOnly Property AcademicYear As Guid

    '''<inheritdoc cref="LKServiceType.ServiceTypeDsc"/>
    ReadOnly Property ServiceTypeDsc As String

    '''<inheritdoc cref="LKServiceType.ServiceTypeCategory"/>
    ReadOnly Property ServiceTypeCategory As Byte

End Interface
