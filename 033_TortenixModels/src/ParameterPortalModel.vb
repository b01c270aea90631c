' Holds the portal settings record: whether catalog selection is allowed and a theme number. It
' also keeps texts and URLs for privacy, the title, header, footer, completion, checkout and the
' medical disclaimer. Optional Guid links point to logo images and a detailed medical form. It
' overrides no table name, key or description members.
Imports System.Runtime.Serialization

Public Class ParameterPortalModel
    Inherits Tortenix.Xperios.Core.RecordCardBaseModel

    <DataMember()> _
    Public Property ParameterPortal As System.Guid

    <DataMember()> _
    Public Property CanSelectFromCatalog As Boolean

    <DataMember()> _
    Public Property Theme As Integer

    <DataMember()> _
    Public Property ReturnURL As String

    <DataMember()> _
    Public Property PrivacyText As String

    <DataMember()> _
    Public Property PrivacyURL As String

    <DataMember()> _
    Public Property AgeOfResponsibilityText As String

    <DataMember()> _
    Public Property TitleText As String

    <DataMember()> _
    Public Property HeaderBandText As String

    <DataMember()> _
    Public Property FooterBandText As String

    <DataMember()> _
    Public Property HeaderLogoImageMedia As Nullable(Of Guid)

    <DataMember()> _
    Public Property FooterLogoImageMedia As Nullable(Of Guid)

    <DataMember()> _
    Public Property CompletionText As String

    <DataMember()> _
    Public Property CheckoutText As String

    ''' <summary>
    ''' Guid? means the same as the Nullable(Of Guid) used for the logo links, and Nothing means no
    ''' form is set.
    ''' </summary>
    <DataMember()> _
    Public Property DetailedMedicalForm As Guid?

    <DataMember()> _
    Public Property MedicalDisclaimer As String

    <DataMember()> _
    Public Property MedicalDisclaimerURL As String

    ''' <summary>
    ''' Every text starts empty and every optional link starts as Nothing, so a new record has no
    ''' logos, form or URLs.
    ''' </summary>
    Public Sub New()
        ParameterPortal = System.Guid.NewGuid()
        CanSelectFromCatalog = False
        Theme = 0
        ReturnURL = ""
        PrivacyText = ""
        PrivacyURL = ""
        AgeOfResponsibilityText = ""
        TitleText = ""
        HeaderBandText = ""
        FooterBandText = ""
        HeaderLogoImageMedia = Nothing
        FooterLogoImageMedia = Nothing
        CompletionText = ""
        CheckoutText = ""
        DetailedMedicalForm = Nothing
        MedicalDisclaimer = ""
        MedicalDisclaimerURL = ""
    End Sub

End Class
