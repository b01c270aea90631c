' Describes a dashboard plugin to its host through IPluginDefinitionInterface. It gives a fixed
' display name, key and licence identifier, the version of the assembly that holds this code, and
' an embedded tip-of-the-day XML stream. GetCommunicationInfo maps a table name to one
' CommunicationInfo per kind of recipient. Each entry says which columns hold that recipient's
' name, address, email and phone numbers. None of the members here depend on each other or need to
' be called in any order.
Option Compare Binary
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Reflection
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject

Partial Public Class PluginDefinition
    Implements IPluginDefinitionInterface

    ''' <summary>
    ''' Public, so any holder of the plugin instance can read or replace this reflected method
    ''' handle; nothing in this class invokes it.
    ''' </summary>
    Public m_FormsManagerDisplayForms As Reflection.MethodInfo
    ''' <summary>
    ''' Both WinForms image types and a WPF BitmapImage are kept as instance state, so each UI stack
    ''' has a form it can use directly.
    ''' </summary>
    Private m_Icon As Drawing.Icon
    Private m_Logo16 As Image
    Private m_Logo32 As Image
    Private m_LogoUpdate32 As Image
    Private m_WPFLogo As System.Windows.Media.Imaging.BitmapImage

    ''' <summary>
    ''' The table name is matched after lower-casing, so "tblPupil" and "TBLPUPIL" select the same
    ''' case. An unknown name returns an empty list rather than Nothing. A Nothing name throws on
    ''' ToLower.
    ''' </summary>
    Public Function GetCommunicationInfo(tblName As String) As List(Of CommunicationInfo) Implements IPluginDefinitionInterface.GetCommunicationInfo
        Dim curInfo As New List(Of CommunicationInfo)

        ' The country column stays blank unless the configuration turns it on, so every entry
        ' below gets either "Country" or an empty string in the country position.
        Dim CountryCol As String = ""
        If Common.curConfiguration.UseCountryInAddress = True Then CountryCol = "Country"

        Select Case tblName.ToLower
            Case "tblcentre"
                ' Arguments run in this order: source table, key column, contact source, a flag,
                ' contact id column and display label. Then come name columns, a title or position
                ' value, address lines, country, email, landline, mobile and menu type. The same
                ' order holds for every entry in this method.
                curInfo.Add(New CommunicationInfo("tblCentre", "CentreID", "tblContactByCentreID", False, "", "Centre",
                                              "ContactName", "", "", "", "", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, "Email", "Landline1", "", CommunicationInfo.MenuTypeSelectionEnum.Both))
                ' In the position where teacher and contact entries pass the Position column, this
                ' entry passes the quoted constant 'Centre Manager', so every row carries that
                ' fixed text.
                curInfo.Add(New CommunicationInfo("tblCentre", "CentreID", "tblContactByManager", False, "ManagerContactID", "Centre Manager",
                                                  "ContactName", "ManagerTitle", "ManagerFirstName", "ManagerLastName", "'Centre Manager'", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, "ManagerEmail", "Landline1", "ManagerMobile", CommunicationInfo.MenuTypeSelectionEnum.Both))
            Case "tblpupil"
                curInfo.Add(New CommunicationInfo("tblPupil", "PupilID", "tblContact", False, "", "Pupil",
                                                  "", "", "FirstName", "LastName", "", "AddressLine1", "AddressLine2", "PupilTown", "County", "PostCode", CountryCol, "Email", "Landline1", "Mobile1", CommunicationInfo.MenuTypeSelectionEnum.Both))
                ' Only the two parent entries set the flag to True. Their country column is built
                ' by prefixing, so with the country option on it becomes Parent1Country.
                curInfo.Add(New CommunicationInfo("tblPupil", "PupilID", "tblParentByParent1ContactID", True, "Parent1ContactID", "Parent 1",
                                                  "", "Parent1Title", "Parent1FirstName", "Parent1LastName", "", "Parent1AddressLine1", "Parent1AddressLine2", "Parent1Town", "Parent1County", "Parent1PostCode", $"Parent1{CountryCol}", "Parent1Email", "Parent1Landline1", "Parent1Mobile1", CommunicationInfo.MenuTypeSelectionEnum.Both))
                curInfo.Add(New CommunicationInfo("tblPupil", "PupilID", "tblParentByParent2ContactID", True, "Parent2ContactID", "Parent 2",
                                                  "", "Parent2Title", "Parent2FirstName", "Parent2LastName", "", "Parent2AddressLine1", "Parent2AddressLine2", "Parent2Town", "Parent2County", "Parent2PostCode", $"Parent2{CountryCol}", "Parent2Email", "Parent2Landline1", "Parent2Mobile1", CommunicationInfo.MenuTypeSelectionEnum.Both))

            Case "tblpupilpayer"
                ' The payer entry is the only one that sets IndividualCompareColumn. The two cases
                ' below split the same debtor table into person-style and organisation-style
                ' recipients.
                Dim c As New CommunicationInfo("tblDebtor", "Debtor", "tblContactByDebtor", False, "", "Pupil Payer",
                                                  "ContactName", "Title", "FirstName", "LastName", "", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, "Email", "Landline1", "Mobile1", CommunicationInfo.MenuTypeSelectionEnum.Both)
                c.IndividualCompareColumn = "Individual"
                curInfo.Add(c)

            Case "tblpupilpayer-individual"
                ' The individual variant leaves ContactName blank and keeps title, first name,
                ' last name and mobile.
                Dim d As New CommunicationInfo("tblDebtor", "Debtor", "tblContactByDebtor", False, "", "Pupil Payer",
                                                  "", "Title", "FirstName", "LastName", "", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, "Email", "Landline1", "Mobile1", CommunicationInfo.MenuTypeSelectionEnum.Both)
                curInfo.Add(d)

            Case "tblpupilpayer-organisation"
                ' The organisation variant keeps only ContactName for the name and drops the
                ' title, first name, last name and mobile columns.
                Dim d As New CommunicationInfo("tblDebtor", "Debtor", "tblContactByDebtor", False, "", "Organisation",
                                                  "ContactName", "", "", "", "", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, "Email", "Landline1", "", CommunicationInfo.MenuTypeSelectionEnum.Both)
                curInfo.Add(d)
            Case "tblschool"
                ' School contact labels come from the education parameters for the current
                ' connection. The raw text becomes the display label and the quoted constant. Its
                ' converted form becomes the column prefix.
                Dim priCol As String = ParameterEducation.tblParameterEducation(Common.ConnectionKey).SchoolPrimaryContactText
                Dim secCol As String = ParameterEducation.tblParameterEducation(Common.ConnectionKey).SchoolSecondaryContactText
                Dim ThirdCol As String = ParameterEducation.tblParameterEducation(Common.ConnectionKey).SchoolThirdContactText
                Dim priColColName As String = DataFunctions.ConvertToValidColumnName(ParameterEducation.tblParameterEducation(Common.ConnectionKey).SchoolPrimaryContactText)
                Dim secColName As String = DataFunctions.ConvertToValidColumnName(ParameterEducation.tblParameterEducation(Common.ConnectionKey).SchoolSecondaryContactText)
                Dim ThirdColName As String = DataFunctions.ConvertToValidColumnName(ParameterEducation.tblParameterEducation(Common.ConnectionKey).SchoolThirdContactText)

                curInfo.Add(New CommunicationInfo("tblSchool", "SchoolID", "tblContactBySchoolID", False, "", "School",
                                                  "ContactName", "", "", "", "", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, "Email", "Landline1", "", CommunicationInfo.MenuTypeSelectionEnum.Both))
                ' If the primary label converts to P, the columns read are PID, PTitle,
                ' PFirstName, PLastName, PEmail and PLandline1. The literal is the unconverted
                ' label wrapped in single quotes.
                curInfo.Add(New CommunicationInfo("tblSchool", "SchoolID", "tblContactByPrimaryContactID", False, $"{priColColName}ID", priCol,
                                                  "ContactName", $"{priColColName}Title", $"{priColColName}FirstName", $"{priColColName}LastName", $"'{priCol}'", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, $"{priColColName}Email", $"{priColColName}Landline1", "", CommunicationInfo.MenuTypeSelectionEnum.Both))
                curInfo.Add(New CommunicationInfo("tblSchool", "SchoolID", "tblContactBySecondaryContactID", False, $"{secColName}ID", secCol,
                                                  "ContactName", $"{secColName}Title", $"{secColName}FirstName", $"{secColName}LastName", $"'{secCol}'", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, $"{secColName}Email", $"{secColName}Landline1", "", CommunicationInfo.MenuTypeSelectionEnum.Both))
                curInfo.Add(New CommunicationInfo("tblSchool", "SchoolID", "tblContactByThirdContactID", False, $"{ThirdColName}ID", ThirdCol,
                                                  "ContactName", $"{ThirdColName}Title", $"{ThirdColName}FirstName", $"{ThirdColName}LastName", $"'{ThirdCol}'", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, $"{ThirdColName}Email", $"{ThirdColName}Landline1", "", CommunicationInfo.MenuTypeSelectionEnum.Both))

            Case "tblteacher"
                curInfo.Add(New CommunicationInfo("tblTeacher", "TeacherID", "tblContact", False, "", "Teacher",
                                                  "", "Title", "FirstName", "LastName", "Position", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, "Email", "Landline1", "Mobile1", CommunicationInfo.MenuTypeSelectionEnum.Both))
            Case "tblgroup"
                curInfo.Add(New CommunicationInfo("tblGroup", "GroupID", "tblContact", False, "", "Group",
                                                  "ContactName", "", "", "", "", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, "", "Landline1", "", CommunicationInfo.MenuTypeSelectionEnum.Both))
            Case "tblparent"
                curInfo.Add(New CommunicationInfo("tblParent", "ParentID", "tblContact", False, "", "Parent",
                                                  "", "Title", "FirstName", "LastName", "", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, "Email", "Landline1", "Mobile1", CommunicationInfo.MenuTypeSelectionEnum.Both))
            Case "tblgovernor"
                curInfo.Add(New CommunicationInfo("tblGovernor", "Governor", "tblContact", False, "", "Governor",
                                                  "", "Title", "FirstName", "LastName", "Position", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, "Email", "Landline1", "Mobile1", CommunicationInfo.MenuTypeSelectionEnum.Both))
            Case "tblopportunity"
                ' The opportunity table still yields one entry, with every column and label blank.
                ' Callers therefore see a list of length one rather than an empty list.
                curInfo.Add(New CommunicationInfo("", "", "", False, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", CommunicationInfo.MenuTypeSelectionEnum.Both))
            Case "tblcontact"
                ' The contact source argument is blank here, while the other person entries name a
                ' tblContact source.
                curInfo.Add(New CommunicationInfo("tblContact", "ContactID", "", False, "", "Contact",
                                                  "", "Title", "FirstName", "LastName", "Position", "AddressLine1", "AddressLine2", "Town", "County", "PostCode", CountryCol, "Email", "Landline1", "Mobile1", CommunicationInfo.MenuTypeSelectionEnum.Both))
        End Select
        ' Several entries are returned for centres, pupils and schools, one for each recipient
        ' role, in the order they were added.
        Return curInfo
    End Function

    Public Function GetTipOfTheDay() As IO.Stream Implements IPluginDefinitionInterface.GetTipOfTheDay
        Try
            ' The resource name uses the namespace of the runtime type, e.g.
            ' "Tortenix.Dashboard.TipOfTheDay.xml" for this class. A missing resource gives
            ' Nothing rather than an exception, so callers must handle Nothing from either path.
            Dim FileStream As IO.Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType().Namespace & ".TipOfTheDay.xml")
            ' The stream is handed to the caller as is; this method neither reads nor disposes it.
            Return FileStream
        Catch ex As Exception
            ' Any exception raised while looking up the resource is shown to the user and then
            ' swallowed. The host then receives Nothing, just as when the resource is absent.
            CoreV4.CoreFunctions.ShowErrorMessage("The Tortenix Education Tip Of The Day xml file has not been embedded", "Get Tip of the Day")
            Return Nothing
        End Try
    End Function

    Public ReadOnly Property Version() As Version Implements IPluginDefinitionInterface.Version
        Get
            ' GetExecutingAssembly is the assembly containing this code, so the version reported
            ' follows the plugin's own build, not the host application's.
            Dim executingAssembly As Assembly = Assembly.GetExecutingAssembly()
            Return executingAssembly.GetName().Version
        End Get
    End Property

    Public ReadOnly Property PluginName() As String Implements IPluginDefinitionInterface.PluginName
        Get
            ' Display name shown for the plugin; it differs from the shorter Key value below.
            Return "Tortenix Dashboard"
        End Get
    End Property

    Public ReadOnly Property Key() As String Implements IPluginDefinitionInterface.Key
        Get
            ' Short fixed identifier for the plugin, separate from the display name, so the name
            ' can change without changing the key.
            Return "Dashboard"
        End Get
    End Property

    Public ReadOnly Property PluginLicenceID() As Integer Implements IPluginDefinitionInterface.PluginLicenceID
        Get
            ' Fixed licence identifier reported to the host for this plugin.
            Return 1
        End Get
    End Property
End Class
