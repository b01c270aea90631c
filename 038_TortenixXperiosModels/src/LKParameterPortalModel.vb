' Carries a set of portal settings as one keyed row: flags, a theme number, display texts, links
' and an optional form reference, each exposed through a plain property over a private field. The
' class also fulfils ILKRowBaseModel. Its ID simply reads back ParameterPortal, and its Archive
' flag is an auto-property without the DataMember attribute the other stored values carry. The
' constructor sets nothing beyond the base constructor. A new instance therefore starts with
' Guid.Empty as its key, False flags, a zero theme and Nothing for every text.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Imports System.Reflection.Metadata

''' <summary>
''' Class LKParameterPortalModel 
''' </summary>
Public Class LKParameterPortalModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements Tortenix.Xperios.Core.ILKRowBaseModel

#Region "Class Variables"    
    ''' <summary>
    ''' Row key, returned by ID. It stays Guid.Empty until assigned because the constructor sets
    ''' nothing.
    ''' </summary>
    Private _ParameterPortal As System.Guid
    ''' <summary>
    ''' Boolean options default to False, so an unset instance has every option switched off.
    ''' </summary>
    Private _CanSelectFromCatalog As Boolean
    Private _ShowAllSchools As Boolean
    Private _FilterSchoolsByTown As Boolean
    ''' <summary>
    ''' Held as a raw Integer with no range check here. It defaults to 0, and any value is accepted.
    ''' </summary>
    Private _Theme As Integer
    ''' <summary>
    ''' URL members are kept as plain strings. No format check happens in this class, so an empty or
    ''' malformed value is stored unchanged.
    ''' </summary>
    Private _ReturnURL As String
    Private _PrivacyText As String
    Private _PrivacyURL As String
    Private _AgeOfResponsibilityText As String
    Private _EnrolPageTitle As String
    Private _EnrolText As String
    Private _NoteOfInterestText As String
    Private _HeaderBandText As String
    Private _FooterBandText As String
    ''' <summary>
    ''' These two flags only record whether a logo is present. No image data is held in this model.
    ''' </summary>
    Private _HeaderLogoExists As Boolean
    Private _FooterLogoExists As Boolean
    ''' <summary>
    ''' Optional reference whose HasValue is False until assigned, which is distinct from holding
    ''' Guid.Empty.
    ''' </summary>
    Private _DetailedMedicalForm As System.Nullable(Of System.Guid)
    Private _MedicalDisclaimer As String
    Private _MedicalDisclaimerURL As String
    Private _AccessRequirementText As String
    Private _AdditionalMedicalText As String
    Private _HireRequiredQuestion As String
    Private _GenderQuestion As String
    Private _PronounQuestion As String
    Private _AccessRequirementSubText As String
    Private _AdditionalMedicalSubText As String
#End Region ' Class Fields

#Region "Constructor"
    ''' <summary>
    ''' Only delegates to BaseModel, leaving every field at its type default.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#End Region ' Constructor

#Region "Properties"    
    ''' <summary>
    ''' Each Set below has no parameter list, so it writes the implicit value parameter straight
    ''' into the field. None of these properties validates input or raises change notification.
    ''' </summary>
    <DataMember()> _
    Public Property ParameterPortal() As System.Guid
        Get
            Return Me._ParameterPortal
        End Get
        Set
            Me._ParameterPortal = value
        End Set
    End Property

    <DataMember()> _
    Public Property CanSelectFromCatalog() As Boolean
        Get
            Return Me._CanSelectFromCatalog
        End Get
        Set
            Me._CanSelectFromCatalog = value
        End Set
    End Property

    <DataMember()> _
    Public Property ShowAllSchools() As Boolean
        Get
            Return Me._ShowAllSchools
        End Get
        Set
            Me._ShowAllSchools = value
        End Set
    End Property

    <DataMember()> _
    Public Property FilterSchoolsByTown() As Boolean
        Get
            Return Me._FilterSchoolsByTown
        End Get
        Set
            Me._FilterSchoolsByTown = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores whatever Integer is supplied, negative values included.
    ''' </summary>
    <DataMember()> _
    Public Property Theme() As Integer
        Get
            Return Me._Theme
        End Get
        Set
            Me._Theme = value
        End Set
    End Property

    <DataMember()> _
    Public Property ReturnURL() As String
        Get
            Return Me._ReturnURL
        End Get
        Set
            Me._ReturnURL = value
        End Set
    End Property

    <DataMember()> _
    Public Property PrivacyText() As String
        Get
            Return Me._PrivacyText
        End Get
        Set
            Me._PrivacyText = value
        End Set
    End Property

    <DataMember()> _
    Public Property PrivacyURL() As String
        Get
            Return Me._PrivacyURL
        End Get
        Set
            Me._PrivacyURL = value
        End Set
    End Property

    <DataMember()> _
    Public Property AgeOfResponsibilityText() As String
        Get
            Return Me._AgeOfResponsibilityText
        End Get
        Set
            Me._AgeOfResponsibilityText = value
        End Set
    End Property

    <DataMember()> _
    Public Property EnrolPageTitle() As String
        Get
            Return Me._EnrolPageTitle
        End Get
        Set
            Me._EnrolPageTitle = value
        End Set
    End Property

    <DataMember()> _
    Public Property EnrolText() As String
        Get
            Return Me._EnrolText
        End Get
        Set
            Me._EnrolText = value
        End Set
    End Property

    <DataMember()> _
    Public Property NoteOfInterestText() As String
        Get
            Return Me._NoteOfInterestText
        End Get
        Set
            Me._NoteOfInterestText = value
        End Set
    End Property

    <DataMember()> _
    Public Property HeaderBandText() As String
        Get
            Return Me._HeaderBandText
        End Get
        Set
            Me._HeaderBandText = value
        End Set
    End Property

    <DataMember()> _
    Public Property FooterBandText() As String
        Get
            Return Me._FooterBandText
        End Get
        Set
            Me._FooterBandText = value
        End Set
    End Property

    <DataMember()> _
    Public Property HeaderLogoExists() As Boolean
        Get
            Return Me._HeaderLogoExists
        End Get
        Set
            Me._HeaderLogoExists = value
        End Set
    End Property

    <DataMember()> _
    Public Property FooterLogoExists() As Boolean
        Get
            Return Me._FooterLogoExists
        End Get
        Set
            Me._FooterLogoExists = value
        End Set
    End Property

    ''' <summary>
    ''' Reading this while unset yields a Nullable without a value. Check HasValue or use
    ''' GetValueOrDefault before reading .Value, which otherwise throws InvalidOperationException.
    ''' </summary>
    <DataMember()> _
    Public Property DetailedMedicalForm() As System.Nullable(Of System.Guid)
        Get
            Return Me._DetailedMedicalForm
        End Get
        Set
            Me._DetailedMedicalForm = value
        End Set
    End Property

    <DataMember()> _
    Public Property MedicalDisclaimer() As String
        Get
            Return Me._MedicalDisclaimer
        End Get
        Set
            Me._MedicalDisclaimer = value
        End Set
    End Property

    <DataMember()> _
    Public Property MedicalDisclaimerURL() As String
        Get
            Return Me._MedicalDisclaimerURL
        End Get
        Set
            Me._MedicalDisclaimerURL = value
        End Set
    End Property

    ''' <summary>
    ''' AccessRequirementText and AdditionalMedicalText each have a matching sub-text property
    ''' further down. They are separate fields, and setting one does not affect the other.
    ''' </summary>
    <DataMember()> _
    Public Property AccessRequirementText() As String
        Get
            Return Me._AccessRequirementText
        End Get
        Set
            Me._AccessRequirementText = value
        End Set
    End Property

    <DataMember()> _
    Public Property AdditionalMedicalText() As String
        Get
            Return Me._AdditionalMedicalText
        End Get
        Set
            Me._AdditionalMedicalText = value
        End Set
    End Property

    <DataMember()> _
    Public Property HireRequiredQuestion() As String
        Get
            Return Me._HireRequiredQuestion
        End Get
        Set
            Me._HireRequiredQuestion = value
        End Set
    End Property

    <DataMember()> _
    Public Property GenderQuestion() As String
        Get
            Return Me._GenderQuestion
        End Get
        Set
            Me._GenderQuestion = value
        End Set
    End Property

    <DataMember()> _
    Public Property PronounQuestion() As String
        Get
            Return Me._PronounQuestion
        End Get
        Set
            Me._PronounQuestion = value
        End Set
    End Property

    <DataMember()> _
    Public Property AccessRequirementSubText() As String
        Get
            Return Me._AccessRequirementSubText
        End Get
        Set
            Me._AccessRequirementSubText = value
        End Set
    End Property

    <DataMember()> _
    Public Property AdditionalMedicalSubText() As String
        Get
            Return Me._AdditionalMedicalSubText
        End Get
        Set
            Me._AdditionalMedicalSubText = value
        End Set
    End Property

    ''' <summary>
    ''' Auto-implemented property for the interface's Archive member. It defaults to False and,
    ''' unlike the members above, has no DataMember attribute.
    ''' </summary>
    Public Property [Archive] As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' The interface key reads through to ParameterPortal, so changing ParameterPortal changes ID.
    ''' There is no separate setter and no stored copy.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.ParameterPortal
        End Get
    End Property
#End Region ' Properties


End Class
