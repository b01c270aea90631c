' Exposes one teacher record read-only: name and contact details, employment dates, pay codes,
' contract and role links held as Guid keys, check dates, and licence flags. The model property is
' the only settable member, so any change means assigning a model. Nullable Date and Guid members
' may be Nothing when the value or link is absent, so consumers test HasValue before use.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKTeacherViewModel "

Public Interface ILKTeacherViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKTeacherModel As LKTeacherModel

    Overloads ReadOnly Property LastName As String
    ''' <summary>
    ''' Both employment dates are nullable, so a teacher can have no finish date, and any comparison
    ''' of the two must handle Nothing on either side.
    ''' </summary>
    Overloads ReadOnly Property DateStarted As Date?
    Overloads ReadOnly Property DateFinished As Date?
    Overloads ReadOnly Property PayReference As String
    Overloads ReadOnly Property ContractBasis As Integer
    Overloads ReadOnly Property QualifiedTeacher As Boolean
    Overloads ReadOnly Property DfEENo As String
    Overloads ReadOnly Property TravelBase As String
    Overloads ReadOnly Property StdPayCode As String
    Overloads ReadOnly Property BackPayCode As String
    Overloads ReadOnly Property SickPayCode As String
    Overloads ReadOnly Property ExpensesCode As String
    ''' <summary>
    ''' It is still part of the contract, so every implementer must still provide it.
    ''' </summary>
    Overloads ReadOnly Property Area As System.Guid? '(Depricated)
    Overloads ReadOnly Property Faculty As System.Guid?
    ''' <summary>
    ''' This TeacherContract is nullable, unlike the non-nullable one on
    ''' ILKTeacherContractYearViewModel, so a teacher can exist with no contract link.
    ''' </summary>
    Overloads ReadOnly Property TeacherContract As System.Guid?
    Overloads ReadOnly Property LineManager As System.Guid?
    Overloads ReadOnly Property VisionModerator As Boolean
    Overloads ReadOnly Property VisionAdministrator As Boolean
    ''' <summary>
    ''' The DBS members are separate nullable dates for the check, its submission and the form's
    ''' trip out and back, so a stage not yet reached stays Nothing.
    ''' </summary>
    Overloads ReadOnly Property DBSCheck As Date?
    Overloads ReadOnly Property DBSCheckSubmit As Date?
    Overloads ReadOnly Property DBSCheckRef As String
    Overloads ReadOnly Property DBSFormSentToContactDate As Date?
    Overloads ReadOnly Property DBSFormReturnedFromContactDate As Date?
    Overloads ReadOnly Property DBSCheckNotes As String
    Overloads ReadOnly Property BOPAExpires As Date?
    Overloads ReadOnly Property BOPALocalAuthority As System.Guid?
    Overloads ReadOnly Property NINumber As String
    Overloads ReadOnly Property JobRole As System.Guid?
    Overloads ReadOnly Property Title As String
    Overloads ReadOnly Property FirstName As String
    Overloads ReadOnly Property Email As String
    Overloads ReadOnly Property WorkEmail As String
    Overloads ReadOnly Property Mobile1 As String
    Overloads ReadOnly Property AddressLine1 As String
    Overloads ReadOnly Property AddressLine2 As String
    Overloads ReadOnly Property Town As String
    Overloads ReadOnly Property County As String
    Overloads ReadOnly Property PostCode As String
    Overloads ReadOnly Property ZendevioContactID As System.Guid?
    Overloads ReadOnly Property BlockAllCommunication As Boolean
    Overloads ReadOnly Property VisionLicenceAllocated As Boolean
    Overloads ReadOnly Property AppraiseLicenceAllocated As Boolean

#End Region


End Interface

#End Region
