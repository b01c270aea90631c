Imports Tortenix.Xperios.Models

''' <summary>
''' Read-only contract over one subsidy. SchoolID takes its documentation from LKSubsidy.School,
''' so the two names differ. FromSchoolYear and ToSchoolYear are Bytes, each from 0 to 255, and
''' SubsidyValue is a Single.
''' </summary>
Public Interface ILKSubsidyViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The LKSubsidyModel for which this class acts as a viewmodel
    '''  Associated Model
    ''' </summary>
    Property LKSubsidyModel As LKSubsidyModel

    ' LK Class Properties
    '''<inheritdoc cref="LKSubsidy.SubsidyDsc" />
    ReadOnly Property SubsidyDsc As String

    '''<inheritdoc cref="LKSubsidy.SubsidyFullDsc" />
    ReadOnly Property SubsidyFullDsc As String

    '''<inheritdoc cref="LKSubsidy.School" />
    ReadOnly Property SchoolID As Guid

    '''<inheritdoc cref="LKSubsidy.SubsidyType" />
    ReadOnly Property SubsidyType As String

    '''<inheritdoc cref="LKSubsidy.SubsidyValue" />
    ReadOnly Property SubsidyValue As Single

    '''<inheritdoc cref="LKSubsidy.SubsidyCoversOutOfSchoolActivity" />
    ReadOnly Property SubsidyCoversOutOfSchoolActivity As Boolean

    '''<inheritdoc cref="LKSubsidy.SubsidyCoversTuition" />
    ReadOnly Property SubsidyCoversTuition As Boolean

    '''<inheritdoc cref="LKSubsidy.SubsidyCoversHire" />
    ReadOnly Property SubsidyCoversHire As Boolean

    '''<inheritdoc cref="LKSubsidy.FromSchoolYear" />
    ReadOnly Property FromSchoolYear As Byte

    '''<inheritdoc cref="LKSubsidy.ToSchoolYear" />
    ReadOnly Property ToSchoolYear As Byte

    '''<inheritdoc cref="LKSubsidy.LimitToOne" />
    ReadOnly Property LimitToOne As Boolean

    '''<inheritdoc cref="LKSubsidy.OfferApplicants" />
    ReadOnly Property OfferApplicants As Boolean

End Interface
