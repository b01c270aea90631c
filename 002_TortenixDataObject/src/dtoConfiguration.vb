' Holds one business configuration record as a serializable row object. Each property's getter
' returns a private field, and its setter hands the property name, that field and the new value to
' the inherited SetDataValue instead of assigning directly. Every property carries DataMember, so
' the whole set travels through a data contract serializer. Two helper methods format the stored
' address, one as newline-separated lines and one as a comma-separated single line. Both read the
' same five address properties and skip blank ones.
Imports System.Text

Imports System.Runtime.Serialization
Imports System.ServiceModel

Imports Tortenix.Manager.DataObject

''' <summary>
''' Only members marked DataMember are serialized under this DataContract; the private m_ fields
''' travel only through their properties.
''' </summary>
<DataContract()> _
Public Class dtoConfiguration : Inherits Manager.DataObject.DataObjectRowBase

#Region "Constructor"
  ''' <summary>
  ''' Leaves every field at its type default: strings and logo arrays are Nothing, numbers are 0 and
  ''' flags are False. GetBusinessAddress therefore needs its address strings set before it is
  ''' called.
  ''' </summary>
  Public Sub New()
  End Sub
#End Region

#Region "Internal Variables"
  Private m_DatabaseMajor As Integer
  Private m_DatabaseMinor As Integer
  Private m_DatabaseRevision As Integer
  Private m_BusinessName As String
  Private m_AddressLine1 As String
  Private m_AddressLine2 As String
  Private m_Town As String
  Private m_County As String
  Private m_Country As String
  Private m_PostCode As String
  Private m_TelNo As String
  Private m_FaxNo As String
  Private m_EmailAddress As String
  Private m_SharedLocation As String
  Private m_VATNumber As String
  Private m_CompanyNumber As String
  Private m_CompanyRegNo As String
  Private m_UseCountryInAddress As Boolean
  Private m_LogPrintedDocsInCorrespondence As Boolean
  Private m_DatabaseVersion As Integer

  ''' <summary>
  ''' The getters hand out the logo arrays by reference, so changing a returned array's bytes alters
  ''' this object without passing through SetDataValue.
  ''' </summary>
  Private m_HeaderLogo() As Byte
  Private m_FooterLogo() As Byte
  Private m_OnlineTheme As Integer
  Private m_OnlineTuitionRequests As Boolean
  Private m_UseUserGroups As Boolean
  Private m_LoginMethod As Integer
  Private m_AllowWebAccess As Boolean
  Private m_DomainName As String
  Private m_LogoutPeriod As Integer
  Private m_MobileDatabaseLocation As String
  Private m_UseExternalSyncService As Boolean
#End Region

#Region "Data Object Properties"

  ''' <summary>
  ''' Setters here never write the backing field themselves; the field changes only if SetDataValue
  ''' writes it through the passed reference. In each setter in this class, the name string passed
  ''' matches the property's own name.
  ''' </summary>
  <DataMember()> _
  Public Property DatabaseMajor() As Integer
    Get
      Return Me.m_DatabaseMajor
    End Get
    Set(ByVal value As Integer)
      SetDataValue("DatabaseMajor", Me.m_DatabaseMajor, value)
    End Set
  End Property

  <DataMember()> _
  Public Property DatabaseMinor() As Integer
    Get
      Return Me.m_DatabaseMinor
    End Get
    Set(ByVal value As Integer)
      SetDataValue("DatabaseMinor", Me.m_DatabaseMinor, value)
    End Set
  End Property

  <DataMember()> _
  Public Property DatabaseRevision() As Integer
    Get
      Return Me.m_DatabaseRevision
    End Get
    Set(ByVal value As Integer)
      SetDataValue("DatabaseRevision", Me.m_DatabaseRevision, value)
    End Set
  End Property

  <DataMember()>
  Public Property BusinessName() As String
    Get
      Return m_BusinessName
    End Get
    Set(ByVal value As String)
      SetDataValue("BusinessName", m_BusinessName, value)
    End Set
  End Property

  <DataMember()>
  Public Property AddressLine1() As String
    Get
      Return m_AddressLine1
    End Get
    Set(ByVal value As String)
      SetDataValue("AddressLine1", m_AddressLine1, value)
    End Set
  End Property

  <DataMember()>
  Public Property AddressLine2() As String
    Get
      Return m_AddressLine2
    End Get
    Set(ByVal value As String)
      SetDataValue("AddressLine2", m_AddressLine2, value)
    End Set
  End Property

  <DataMember()>
  Public Property Town() As String
    Get
      Return m_Town
    End Get
    Set(ByVal value As String)
      SetDataValue("Town", m_Town, value)
    End Set
  End Property

  <DataMember()>
  Public Property County() As String
    Get
      Return m_County
    End Get
    Set(ByVal value As String)
      SetDataValue("County", m_County, value)
    End Set
  End Property

  <DataMember()>
  Public Property Country() As String
    Get
      Return m_Country
    End Get
    Set(ByVal value As String)
      SetDataValue("Country", m_Country, value)
    End Set
  End Property

  <DataMember()>
  Public Property PostCode() As String
    Get
      Return m_PostCode
    End Get
    Set(ByVal value As String)
      SetDataValue("PostCode", m_PostCode, value)
    End Set
  End Property

  <DataMember()>
  Public Property TelNo() As String
    Get
      Return m_TelNo
    End Get
    Set(ByVal value As String)
      SetDataValue("TelNo", m_TelNo, value)
    End Set
  End Property

  <DataMember()>
  Public Property FaxNo() As String
    Get
      Return m_FaxNo
    End Get
    Set(ByVal value As String)
      SetDataValue("FaxNo", m_FaxNo, value)
    End Set
  End Property

  <DataMember()>
  Public Property EmailAddress() As String
    Get
      Return m_EmailAddress
    End Get
    Set(ByVal value As String)
      SetDataValue("EmailAddress", m_EmailAddress, value)
    End Set
  End Property

  <DataMember()>
  Public Property SharedLocation() As String
    Get
      Return m_SharedLocation
    End Get
    Set(ByVal value As String)
      SetDataValue("SharedLocation", m_SharedLocation, value)
    End Set
  End Property

  <DataMember()>
  Public Property VATNumber() As String
    Get
      Return m_VATNumber
    End Get
    Set(ByVal value As String)
      SetDataValue("VATNumber", m_VATNumber, value)
    End Set
  End Property

  <DataMember()>
  Public Property CompanyNumber() As String
    Get
      Return m_CompanyNumber
    End Get
    Set(ByVal value As String)
      SetDataValue("CompanyNumber", m_CompanyNumber, value)
    End Set
  End Property

  <DataMember()>
  Public Property CompanyRegNo() As String
    Get
      Return m_CompanyRegNo
    End Get
    Set(ByVal value As String)
      SetDataValue("CompanyRegNo", m_CompanyRegNo, value)
    End Set
  End Property

  <DataMember()>
  Public Property UseCountryInAddress() As Boolean
    Get
      Return m_UseCountryInAddress
    End Get
    Set(ByVal value As Boolean)
      SetDataValue("UseCountryInAddress", m_UseCountryInAddress, value)
    End Set
  End Property

  <DataMember()>
  Public Property LogPrintedDocsInCorrespondence() As Boolean
    Get
      Return Me.m_LogPrintedDocsInCorrespondence
    End Get
    Set(ByVal value As Boolean)
      SetDataValue("LogPrintedDocsInCorrespondence", _
                    Me.m_LogPrintedDocsInCorrespondence, value)
    End Set
  End Property

  <DataMember()>
  Public Property DatabaseVersion() As Integer
    Get
      Return Me.m_DatabaseVersion
    End Get
    Set(ByVal value As Integer)
      ' DatabaseVersion is stored independently of DatabaseMajor, DatabaseMinor and
      ' DatabaseRevision, and nothing in this class derives one from the others.
      SetDataValue("DatabaseVersion", Me.m_DatabaseVersion, value)
    End Set
  End Property

  <DataMember()>
  Public Property HeaderLogo() As Byte()
    Get
      Return Me.m_HeaderLogo
    End Get
    Set(ByVal value As Byte())
      SetDataValue("HeaderLogo", Me.m_HeaderLogo, value)
    End Set
  End Property

  <DataMember()>
  Public Property FooterLogo() As Byte()
    Get
      Return Me.m_FooterLogo
    End Get
    Set(ByVal value As Byte())
      SetDataValue("FooterLogo", Me.m_FooterLogo, value)
    End Set
  End Property

  <DataMember()>
  Public Property OnlineTheme() As Integer
    Get
      Return Me.m_OnlineTheme
    End Get
    Set(ByVal value As Integer)
      SetDataValue("OnlineTheme", Me.m_OnlineTheme, value)
    End Set
  End Property

  <DataMember()>
  Public Property OnlineTuitionRequests() As Boolean
    Get
      Return Me.m_OnlineTuitionRequests
    End Get
    Set(ByVal value As Boolean)
      SetDataValue("OnlineTuitionRequests", Me.m_OnlineTuitionRequests, _
        value)
    End Set
  End Property


  <DataMember()> _
  Public Property UseUserGroups() As Boolean
    Get
      Return Me.m_UseUserGroups
    End Get
    Set(ByVal value As Boolean)
      SetDataValue("UseUserGroups", Me.m_UseUserGroups, value)
    End Set
  End Property

  <DataMember()> _
  Public Property LoginMethod() As Integer
    Get
      Return Me.m_LoginMethod
    End Get
    Set(ByVal value As Integer)
      SetDataValue("LoginMethod", Me.m_LoginMethod, value)
    End Set
  End Property

  <DataMember()> _
  Public Property AllowWebAccess() As Boolean
    Get
      Return Me.m_AllowWebAccess
    End Get
    Set(ByVal value As Boolean)
      SetDataValue("AllowWebAccess", Me.m_AllowWebAccess, value)
    End Set
  End Property

  <DataMember()> _
  Public Property DomainName() As String
    Get
      Return Me.m_DomainName
    End Get
    Set(ByVal value As String)
      SetDataValue("DomainName", Me.m_DomainName, value)
    End Set
  End Property

  <DataMember()> _
  Public Property LogoutPeriod() As Integer
    Get
      Return Me.m_LogoutPeriod
    End Get
    Set(ByVal value As Integer)
      SetDataValue("LogoutPeriod", Me.m_LogoutPeriod, value)
    End Set
  End Property

  <DataMember()> _
  Public Property MobileDatabaseLocation() As String
    Get
      Return Me.m_MobileDatabaseLocation
    End Get
    Set(ByVal value As String)
      SetDataValue("MobileDatabaseLocation", Me.m_MobileDatabaseLocation, value)
    End Set
  End Property

  <DataMember()> _
  Public Property UseExternalSyncService() As Boolean
    Get
      Return Me.m_UseExternalSyncService
    End Get
    Set(ByVal value As Boolean)
      SetDataValue("UseExternalSyncService", Me.m_UseExternalSyncService, value)
    End Set
  End Property

#End Region

#Region "Data Methods"
  ''' <summary>
  ''' Builds a multi-line address from AddressLine1, AddressLine2, Town, County and PostCode in that
  ''' order, with each part followed by vbNewLine, so a non-empty result always ends in a newline.
  ''' Neither Country nor UseCountryInAddress is read. Example: "1 High St", "", "Leeds", "", "LS1
  ''' 1AA" gives three lines, "1 High St", "Leeds" and "LS1 1AA", each ending in a line break.
  ''' </summary>
  Public Function GetBusinessAddress() As String
    Dim strReturn As New StringBuilder
    ' Reading .Length means each of the five properties must hold a string, not Nothing, or a
    ' NullReferenceException is thrown; an empty string is skipped.
    If Me.AddressLine1.Length > 0 Then strReturn.Append(Me.AddressLine1 & vbNewLine)
    If Me.AddressLine2.Length > 0 Then strReturn.Append(Me.AddressLine2 & vbNewLine)
    If Me.Town.Length > 0 Then strReturn.Append(Me.Town & vbNewLine)
    If Me.County.Length > 0 Then strReturn.Append(Me.County & vbNewLine)
    If Me.PostCode.Length > 0 Then strReturn.Append(Me.PostCode & vbNewLine)
    ' Returns an empty string when all five parts are empty.
    Return strReturn.ToString
  End Function

  ''' <summary>
  ''' Joins the optional business name and the same five address parts with ", " and trims the
  ''' separator left after the last part. Example: includeBusinessName True, BusinessName "Mill
  ''' Farm", AddressLine1 "1 High St", Town "Leeds", PostCode "LS1 1AA" and the rest empty builds
  ''' "Mill Farm, 1 High St, Leeds, LS1 1AA, ". It returns that text without its final two
  ''' characters.
  ''' </summary>
  Public Function GetBusinessAddressSingleLine(ByVal includeBusinessName As Boolean) As String
    Dim strReturn As New StringBuilder
    ' When requested, the name is always appended, even if it is empty; String.Format renders
    ' Nothing as an empty string, which leaves just ", ".
    If includeBusinessName Then strReturn.Append(String.Format("{0}, ", Me.BusinessName))
    ' In Visual Basic, comparing with <> "" treats Nothing the same as an empty string, so unlike
    ' GetBusinessAddress this method accepts unset address properties.
    If Me.AddressLine1 <> "" Then strReturn.Append(String.Format("{0}, ", Me.AddressLine1))
    If Me.AddressLine2 <> "" Then strReturn.Append(String.Format("{0}, ", Me.AddressLine2))
    If Me.Town <> "" Then strReturn.Append(String.Format("{0}, ", Me.Town))
    If Me.County <> "" Then strReturn.Append(String.Format("{0}, ", Me.County))
    If Me.PostCode <> "" Then strReturn.Append(String.Format("{0}, ", Me.PostCode))
    ' Every appended piece ends in ", ", so dropping two characters removes exactly the trailing
    ' separator.
    If strReturn.Length > 2 Then
      Return strReturn.ToString.Substring(0, strReturn.Length - 2)
    Else
      ' Reached when nothing was appended, which returns "". Also reached when only an empty
      ' business name was appended; the builder then holds exactly ", " and returns it untrimmed.
      Return strReturn.ToString
    End If
  End Function
#End Region


End Class
