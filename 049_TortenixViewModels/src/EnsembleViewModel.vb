' Holds application-wide shared state for the view models: the current configuration, customer and
' user, plus several shared view models. It also provides shared helpers that use this state. All
' three LogError overloads end in one that stamps the assembly version and writes the context
' through ErrorLogProxy on a background task, showing the original message if the write reports
' failure. GetTextString reads CurrentConfiguration and ZendevioContactViewModelCollection to set
' the thread's culture and UI culture. It then looks up the string in the assembly's TextStrings
' resources, then the core language strings, then the caller's fallback. The help command and the
' resource objects are created on first access and reused afterwards.
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Microsoft.VisualBasic.ApplicationServices
Imports Zendevio.ViewModels
Imports System.Reflection
Imports System.Resources
Imports System.Globalization
Imports System.Threading
Public Class EnsembleViewModel

    Public Shared Property b2c_ClientSecret_production = "<b2c-client-secret>"

    Public Shared Property ZendevioSendGridAPIKey = "<sendgrid-api-key>"

    Public Shared Property CurrentConfiguration As ConfigurationModel

    Public Shared Property TasksViewModel As TasksViewModel

    Public Shared Property CloseAction As Action

    Public Shared Property DisplayWindows As Dictionary(Of Integer, List(Of IBaseViewModel))

    Public Shared Property CurrentCustomer As CustomerModel
    Public Shared Property CurrentUser As UserModel

    Public Shared Property UseLicence As Boolean = True

    Public Shared Property LastCheckedForUpdate As Date


    Public Shared Property IncludeArchive As Boolean = False

    Public Shared Property ConsoleViewModel As ConsoleViewModel

    Public Shared Property DatabaseManagerViewModel As DatabaseManagerViewModel

    Public Shared Property LookupTakeNo As Integer = 2500


    Public Shared Property ZendevioContactViewModelCollection As ZendevioContactViewModelCollection


    Private Shared m_HelpButtonPopupCommand As Object
    ''' <summary>
    ''' Built on first read and cached. In design mode it returns Nothing without caching, so a
    ''' later read outside design mode still creates the command.
    ''' </summary>
    Public Shared ReadOnly Property HelpButtonPopupCommand As Object
        Get
            If Bootstrapper.isDesignMode Then Return Nothing
            If m_HelpButtonPopupCommand Is Nothing Then
                Dim mFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_HelpButtonPopupCommand = mFactory.CreateCommandInstance(AddressOf EnsembleViewModel.HelpButtonPopupCommandExecute, AddressOf EnsembleViewModel.HelpButtonPopupCommandCanExecute)
            End If
            Return m_HelpButtonPopupCommand
        End Get
    End Property
    ''' <summary>
    ''' Always True, so the help command never reports itself unavailable.
    ''' </summary>
    Private Shared Function HelpButtonPopupCommandCanExecute() As Boolean
        Return True
    End Function
    Public Shared Sub HelpButtonPopupCommandExecute(Param As Object)

        Try
            ' Any exception from resolving the help manager or showing the popup is swallowed, so
            ' a failing popup leaves the caller unaffected.
            CType(Core.ViewModels.Bootstrapper.Resolve(GetType(IHelpManager)), IHelpManager).DisplayHelpPopup(Param)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' The caller's ErrorContext is changed in place: a line break, " Version " and the executing
    ''' assembly's four-part version are appended to AdditionalInformation. Logging the same context
    ''' twice therefore appends the version twice.
    ''' </summary>
    Public Shared Sub LogError(ErrorContext As Tortenix.Xperios.Core.ErrorContext)

        Dim mResp As Tortenix.Xperios.Core.ServerReplyContext = Nothing
        Dim mErrorProxy As New ErrorLogProxy
        With ErrorContext
            .AdditionalInformation = .AdditionalInformation & vbCrLf & " Version " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString
        End With

        Try
            ' LogError returns before the write finishes, and the Catch below handles exceptions
            ' raised while the task is being started.
            Task.Run(
            Async Function()

                ' Stays Nothing when CurrentUser is Nothing, so the entry is written without a
                ' user ID.
                Dim mUserID As Guid? = Nothing

                If CurrentUser IsNot Nothing Then
                    mUserID = CurrentUser.UserID
                End If

                mResp = Await mErrorProxy.WriteErrorLogAsync(ErrorContext, mUserID, False)

                If mResp.Success = False Then

                    'Display the original error

                    mResp.ErrorContext.IsFatal = False
                    ' On a failed reply the original error's title and message are shown, not the
                    ' reply's own error.
                    Core.ViewModels.Bootstrapper.PlatformHelper.DisplayMessage(ErrorContext.Title, ErrorContext.Message)


                End If
            End Function)
        Catch ex As Exception
            'Thare is a problem writing to the error log
            'We just display the message but let the program carry on
            Core.ViewModels.Bootstrapper.PlatformHelper.DisplayErrorMessage("Log Error", "The system has a problem writing details of an error to the error log. The original error was : " & ErrorContext.Message & vbCrLf &
            "The error writing to the error log was " & ex.Message & vbCrLf &
            "Please report this to Tortenix Support")

        End Try


    End Sub
    ''' <summary>
    ''' Builds a context with no stack trace and no inner errors, then hands it to the main
    ''' overload.
    ''' </summary>
    Public Shared Sub LogError(Message As String, MethodName As String, AdditionalInormation As String)

        Dim mErrorContext As Tortenix.Xperios.Core.ErrorContext = New Tortenix.Xperios.Core.ErrorContext() With {
            .Message = Message,
            .MethodName = MethodName,
            .AdditionalInformation = AdditionalInormation
        }

        LogError(mErrorContext)

    End Sub
    ''' <summary>
    ''' Copies the message and stack trace from the exception, and through AddInnerError the whole
    ''' InnerException chain, before logging.
    ''' </summary>
    Public Shared Sub LogError(ex As Exception, MethodName As String, AdditionalInformation As String)
        Dim mErrorContext As Tortenix.Xperios.Core.ErrorContext = New Tortenix.Xperios.Core.ErrorContext() With {
            .Message = ex.Message,
            .StackTrace = ex.StackTrace,
            .MethodName = MethodName,
            .AdditionalInformation = AdditionalInformation
        }
        'Now deal with the inner exceptions!

        If ex.InnerException IsNot Nothing Then AddInnerError(mErrorContext, ex.InnerException, MethodName)

        LogError(mErrorContext)

    End Sub

    ''' <summary>
    ''' Recursive: each inner exception becomes the InnerErrorContext of the context above it, so ex
    ''' → A → B yields context → A → B. A null stack trace is stored as an empty string, and every
    ''' level repeats the outer MethodName.
    ''' </summary>
    Private Shared Sub AddInnerError(ErrorContext As Tortenix.Xperios.Core.ErrorContext, ex As Exception, MethodName As String)
        Dim mStackTrace As String = ""
        If ex.StackTrace IsNot Nothing Then
            mStackTrace = ex.StackTrace
        End If

        ErrorContext.InnerErrorContext = New Tortenix.Xperios.Core.ErrorContext() With {
            .Message = ex.Message,
            .StackTrace = mStackTrace,
            .MethodName = MethodName
        }
        If ex.InnerException IsNot Nothing Then AddInnerError(ErrorContext.InnerErrorContext, ex.InnerException, MethodName)
    End Sub

    Shared m_ViewModelAssembly As Assembly
    Public Shared ReadOnly Property ViewModelAssembly As Assembly
        Get
            If m_ViewModelAssembly Is Nothing Then
                m_ViewModelAssembly = Assembly.GetExecutingAssembly()
            End If
            Return m_ViewModelAssembly
        End Get
    End Property
    Shared m_ViewModelResourceManager As ResourceManager
    Public Shared ReadOnly Property ViewModelResourceManager As ResourceManager
        Get
            If m_ViewModelResourceManager Is Nothing Then
                ' The base name is the assembly's simple name plus ".TextStrings", so an assembly
                ' named Foo is searched for Foo.TextStrings.
                m_ViewModelResourceManager = New ResourceManager(ViewModelAssembly.GetName().Name + ".TextStrings", ViewModelAssembly)
            End If
            Return m_ViewModelResourceManager
        End Get
    End Property
    ''' <summary>
    ''' This may change the calling thread's CurrentCulture and CurrentUICulture, and the change
    ''' persists after the call returns. Culture failures are swallowed, and the lookup proceeds
    ''' with whatever cultures the thread has.
    ''' </summary>
    Public Shared Function GetTextString(Key As String, Fallback As String) As String
        Dim returnResource As String
        Dim mCULTURE As CultureInfo = Nothing
        Try
#If NonLocalised = 0 Then
            Try

                Dim mCurrentThreadCulture = Thread.CurrentThread.CurrentCulture
                If CurrentConfiguration IsNot Nothing _
                    AndAlso CurrentConfiguration.CultureCode IsNot Nothing _
                    AndAlso CurrentConfiguration.CultureCode <> "" Then

                    ' The culture is only replaced when its name differs, e.g. CultureCode "fr-FR"
                    ' on an "en-GB" thread. An unrecognised code throws in CreateSpecificCulture,
                    ' and the Catch leaves the culture unchanged.
                    If CurrentConfiguration.CultureCode <> mCurrentThreadCulture.Name Then
                        mCULTURE = CultureInfo.CreateSpecificCulture(CurrentConfiguration.CultureCode)
                    End If

                End If

                If mCULTURE IsNot Nothing Then
                    Thread.CurrentThread.CurrentCulture = mCULTURE
                End If

            Catch ex As Exception

            End Try

            ' Reset so that a culture built for the formatting step is not applied as the UI
            ' culture.
            mCULTURE = Nothing
            Try

                Dim mCurrentThreadCultureUI = Thread.CurrentThread.CurrentUICulture
                If ZendevioContactViewModelCollection IsNot Nothing AndAlso ZendevioContactViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso ZendevioContactViewModelCollection.CurrentListViewModel.Language IsNot Nothing Then
                    ' Compared against the two-letter name, so "de" on a "de-AT" UI thread changes
                    ' nothing, while "de" on an "en-GB" thread becomes de-DE through
                    ' CreateSpecificCulture.
                    If ZendevioContactViewModelCollection.CurrentListViewModel.Language.Language2Code <> mCurrentThreadCultureUI.TwoLetterISOLanguageName Then

                        mCULTURE = CultureInfo.CreateSpecificCulture(ZendevioContactViewModelCollection.CurrentListViewModel.Language.Language2Code)


                    End If
                End If

                If mCULTURE IsNot Nothing Then
                    Thread.CurrentThread.CurrentUICulture = mCULTURE
                End If

            Catch ex As Exception

            End Try

            'End of Resolving the Culture
#End If

            ' Fallback is returned when this throws, for example when no resources can be found,
            ' and, through the core strings, for a key absent from the resources.
            returnResource = ViewModelResourceManager.GetString(Key)
            If returnResource Is Nothing Then returnResource = TortenixLanguage.GetLanguageString(Key, Fallback)

        Catch ex As Exception
            'resx is not accessible or not dound
            Debug.WriteLine("Can't find Resource " & Key & " using Culture " & Thread.CurrentThread.CurrentUICulture.Name & "  in " & ViewModelAssembly.FullName)
            returnResource = Fallback
        End Try
        Return returnResource
    End Function


    Shared Sub New()


    End Sub

End Class
