Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

''' <summary>
''' The state the V4 program shares while it runs: the connection to the customer's data, the
''' signed-in user, the running product and plugin, the mail settings and the open forms. The
''' dashboard sets these as it starts and signs in; the forms and helpers here read them.
''' </summary>
Public Module Common

    ''' <summary>
    ''' How a published document reaches its recipient. Starts at 1, so an unset value, 0, matches
    ''' no member.
    ''' </summary>
    Public Enum PublishMethodEnum
        Print = 1
        Email = 2
    End Enum

    ''' <summary>
    ''' The key every data service call passes, set from the current customer's connection key.
    ''' </summary>
    Public ConnectionKey As ConnectionContext

    ''' <summary>
    ''' The signed-in user, Nothing before sign-in and after sign-out.
    ''' </summary>
    Public CurrenttblUser As tblUser

    ''' <summary>
    ''' The running product (Ensemble, Quorum, Insight ...), Nothing until the start chooses one.
    ''' </summary>
    Public Product As IProduct

    ''' <summary>
    ''' The running product's plugin, which gives the communication and publish details.
    ''' </summary>
    Public PluginDefinition As IPluginDefinitionInterface

    ''' <summary>
    ''' The dashboard's own assembly, for classes that are created by name.
    ''' </summary>
    Public DashboardBaseAssembly As System.Reflection.Assembly

    ''' <summary>
    ''' The customer's configuration row, read once the connection is made.
    ''' </summary>
    Public curConfiguration As dtoConfiguration

    ''' <summary>
    ''' The mail settings, loaded by the first form that sends mail.
    ''' </summary>
    Public curSMTPSettings As SMTPSettings

    ''' <summary>
    ''' How often the user has opened each function, by function key.
    ''' </summary>
    Public FunctionLogEntries As Dictionary(Of String, Integer)

    ''' <summary>
    ''' Every form of the program that is open; each base form adds itself on Load and removes
    ''' itself when it closes.
    ''' </summary>
    Public OpenForms As New List(Of Form)

    ''' <summary>
    ''' The one help window the program opens.
    ''' </summary>
    Public HelpViewerInstance As New Help

    ''' <summary>
    ''' The state of the customer's database against this version of the program, as the start
    ''' checks it and the database update sets it.
    ''' </summary>
    Public Enum DatabaseStates
        None = 0
        OK
        RequiresUpdate
        RequiresFullUpdate
        UpdateMajor
        UpdateMinor
        DatabaseUpdateFailed
        CheckFailed
        Invalid
    End Enum

    ''' <summary>
    ''' What the database update window is asked to do.
    ''' </summary>
    Public Enum DatabaseUpdateOptions
        Update = 0
        Upgrade
        Install
        Configure
        Indexes
        NameOnly
    End Enum

    ''' <summary>
    ''' The signed-in customer's account and licences, loaded at sign-in.
    ''' </summary>
    Public CurrentCustomer As CurrentCustomer

    ''' <summary>
    ''' The dashboard's main window (frmConsole), set when it loads.
    ''' </summary>
    Public DashboardConsole As Object

    ''' <summary>
    ''' Whether lookups and lists include archived records.
    ''' </summary>
    Public IncludeArchive As Boolean

    ''' <summary>
    ''' True when the user signed in with their Windows domain account.
    ''' </summary>
    Public isDomainLogin As Boolean

    ''' <summary>
    ''' True when the program runs under a licence rather than as a trial.
    ''' </summary>
    Public RunAsLicensedProduct As Boolean

    ''' <summary>
    ''' The functions the signed-in user may use, by function key, with their rights.
    ''' </summary>
    Public LoadedFunctionList As New Dictionary(Of String, FunctionInfo)

    ''' <summary>
    ''' The database's state, as last checked.
    ''' </summary>
    Public CurrentDatabaseState As DatabaseStates = DatabaseStates.None

End Module
