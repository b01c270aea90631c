' Holds process-wide state and helpers as Shared members: environment flags, the current
' configuration, customer and user, and the console and database manager view models. Errors are
' logged by copying an exception and its inner exceptions into a chain of ErrorContext objects and
' sending it through an IErrorLogProxy resolved from Bootstrapper, with on-screen messages when
' that fails. The academic-year members all read CurrentConfiguration.StartAcademicYearMonth, so
' CurrentConfiguration must be set, with a month from 1 to 12, before they are used.
Imports System.Runtime.CompilerServices
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Public Class XperiosViewModel

    Public Shared Property WEBView2Installed As Boolean

    Public Shared Property DotNet6Installed As Boolean

    Public Shared Property DotNetVersion As String

    Public Shared Property b2c_ClientID = "YOUR-B2C-CLIENT-ID"

    Public Shared Property CurrentConfiguration As ConfigurationModel

    Public Shared Property TasksViewModel As TaskTypesViewModel

    Public Shared Property CloseAction As Action

    Public Shared Property DisplayWindows As Dictionary(Of Integer, List(Of IBaseViewModel))

    Public Shared Property CurrentCustomer As CustomerModel

    Public Shared Property CurrentUser As UserModel

    Public Shared Property UseLicence As Boolean = True

    Public Shared Property LastCheckedForUpdate As Date

    Public Shared Property IncludeArchive As Boolean = False

    Public Shared BankHolidayModelList As New List(Of BankHolidayModel)

    Public Shared Property ConsoleViewModel As IConsoleViewModel

    Public Shared Property DatabaseManagerViewModel As Tortenix.Xperios.Shared.ViewModels.DatabaseManagerViewModel

    Public Shared Property LookupTakeNo As Integer = 2500

    Public Shared Property ZendevioContactViewModelCollection As ZendevioContactViewModelCollection

    Public Shared Property IsMessagingAvailable As Boolean = False

    Public Shared Property IsUpdatingAvailable As Boolean = False

    Public Shared Property SystemMaintenanceDateTime As Date

    Public Shared Property SchoolsRequireFilter As Boolean = False
    Public Shared Property PupilsRequireFilter As Boolean = False
    Public Shared Property DebtorsRequireFilter As Boolean = False
    Public Shared Property BookersRequireFilter As Boolean = False
    Public Shared Property TeachersRequireFilter As Boolean = False

    Public Shared Sub HelpButtonPopupCommandExecute(Param As Object)

        Try
            Dim HelpManager As IHelpManager = DirectCast(Bootstrapper.Resolve(GetType(IHelpManager)), IHelpManager)

            HelpManager.DisplayHelpPopup(Param)

        Catch ex As Exception

        End Try

    End Sub

    Public Shared ReadOnly Property LogFolder As String
        Get
            ' The second argument is True only when the data manager instance is
            ' TortenixSupport; the path is rebuilt on every read.
            Return IO.Path.Combine(Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.TortenixSupport), "Logs")
        End Get
    End Property

    ''' <summary>
    ''' Appends to MasterList, in place, each AppendList item whose ToolBarItemKey is not already
    ''' present; existing items win and their order is kept.
    ''' </summary>
    Public Shared Sub MergeToolbars(MasterList As List(Of ToolBarItem), AppendList As List(Of ToolBarItem))

        For Each nextItem In AppendList

            ' The check runs against the growing MasterList, so duplicates inside AppendList are
            ' dropped too: master keys A,B and append keys B,C,C leave A,B,C.
            If MasterList.Any(Function(x) x.ToolBarItemKey = nextItem.ToolBarItemKey) = False Then
                MasterList.Add(nextItem)
            End If

        Next

    End Sub

    Private Shared m_HelpButtonPopupCommand As Object

    Public Shared ReadOnly Property HelpButtonPopupCommand() As Object
        Get
            ' Design mode returns Nothing without caching, so a real run still builds the command
            ' on first read; after that the same instance is reused and its can-execute test
            ' returns True.
            If Bootstrapper.IsDesignMode = True Then
                Return Nothing
            End If

            If m_HelpButtonPopupCommand Is Nothing Then
                Dim factory As ICommandFactory = DirectCast(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_HelpButtonPopupCommand = factory.CreateCommandInstance(AddressOf HelpButtonPopupCommandExecute, Function(x) HelpButtonPopupCommandCanExecute())
            End If

            Return m_HelpButtonPopupCommand
        End Get
    End Property

    Private Shared Function HelpButtonPopupCommandCanExecute() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Builds the outer ErrorContext synchronously, then starts logging without awaiting it, so the
    ''' caller returns before the server write finishes and never sees its outcome.
    ''' </summary>
    Public Shared Sub LogError(ex As Exception, MethodName As String, AdditionalInformation As String)

        Dim ErrorContext As New ErrorContext With {
            .Message = ex.Message,
            .StackTrace = ex.StackTrace,
            .MethodName = MethodName,
            .AdditionalInformation = AdditionalInformation
        }

        ' Each inner exception becomes a nested InnerErrorContext, recursively, so a chain of
        ' three exceptions yields three linked contexts.
        If ex.InnerException IsNot Nothing Then
            AddInnerError(ErrorContext, ex.InnerException, MethodName)
        End If

        LogErrorAsync(ErrorContext).Forget()

    End Sub

    ''' <summary>
    ''' Inner contexts take the outer MethodName but no AdditionalInformation, and a missing inner
    ''' stack trace is stored as an empty string.
    ''' </summary>
    Private Shared Sub AddInnerError(ErrorContext As ErrorContext, ex As Exception, MethodName As String)

        Dim InnerStackTrace As String = ""

        If ex.StackTrace IsNot Nothing Then
            InnerStackTrace = ex.StackTrace
        End If

        ErrorContext.InnerErrorContext = New ErrorContext With {
                .Message = ex.Message,
                .StackTrace = InnerStackTrace,
                .MethodName = MethodName
            }

        If ex.InnerException IsNot Nothing Then
            AddInnerError(ErrorContext.InnerErrorContext, ex.InnerException, MethodName)
        End If

    End Sub

    Public Overloads Shared Async Function LogErrorAsync(ErrorContext As ErrorContext) As Task

        Dim ServerReplyContext As ServerReplyContext = Nothing

        ' The version of the assembly returned by GetCallingAssembly is appended to
        ' AdditionalInformation on every call, whichever overload or LogError path started it.
        ErrorContext.AdditionalInformation += vbNewLine & " Version " & System.Reflection.Assembly.GetCallingAssembly.GetName.Version.ToString

        Try

            Dim CurrentUserID As Guid? = Nothing
            If CurrentUser IsNot Nothing Then
                CurrentUserID = CurrentUser.UserID
            End If

            Using ErrorLogProxy As IErrorLogProxy = Bootstrapper.Resolve(Of IErrorLogProxy)()
                ServerReplyContext = Await ErrorLogProxy.WriteErrorLogAsync(ErrorContext, CurrentUserID)
            End Using

            ' A failed reply is marked non-fatal, and the original error's title and message are
            ' shown to the user instead.
            If ServerReplyContext.Success = False Then
                ServerReplyContext.ErrorContext.IsFatal = False
                Bootstrapper.PlatformHelper.DisplayMessage(ErrorContext.Title, ErrorContext.Message)
            End If

        Catch ex2 As Exception
            ' If resolving or calling the proxy throws, both the original message and the logging
            ' error are shown and nothing is rethrown.
            Bootstrapper.PlatformHelper.DisplayErrorMessage("Log Error", "The system has a problem writing details of an error to the error log. The original error was : " & ErrorContext.Message & vbNewLine & "The error writing to the error log was " & ex2.Message & vbNewLine & "Please report this to Tortenix Support")
            Exit Function
        End Try


        Exit Function

    End Function

    ''' <summary>
    ''' Wraps plain text in an ErrorContext with no stack trace and sends it through the main
    ''' overload.
    ''' </summary>
    Public Overloads Shared Async Function LogErrorAsync(Message As String, MethodName As String, AdditionalInormation As String) As Task

        Await LogErrorAsync(New ErrorContext With {
            .Message = Message,
            .MethodName = MethodName,
            .AdditionalInformation = AdditionalInormation
            })

    End Function

    Public Shared ReadOnly Property CurrentAcademicYearNo As Integer
        Get
            ' Years are numbered by the calendar year they start in: with start month 9, month 3
            ' of year Y gives Y-1 and month 9 gives Y.
            If Date.Now.Month < CurrentConfiguration.StartAcademicYearMonth Then
                Return Date.Now.Year - 1
            Else
                Return Date.Now.Year
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is the day before the start month begins, one year after AcademicYearStart. With start
    ''' month 9 and start 1 September Y, it gives 31 August Y+1.
    ''' </summary>
    Public Shared ReadOnly Property AcademicYearEnd As Date
        Get
            If Date.Now.Month < CurrentConfiguration.StartAcademicYearMonth Then
                ' Before the start month, the year ends in the current calendar year; with start
                ' month 1 this branch is never taken, and the other branch gives 31 December of
                ' the current year.
                Return New Date(Date.Now.Year, CurrentConfiguration.StartAcademicYearMonth, 1).AddDays(-1)
            Else
                Return New Date(Date.Now.Year + 1, CurrentConfiguration.StartAcademicYearMonth, 1).AddDays(-1)
            End If
        End Get
    End Property

    Public Shared ReadOnly Property AcademicYearStart As Date
        Get
            ' Gives the 1st of the start month in the year chosen by the CurrentAcademicYearNo
            ' rule; a month outside 1 to 12 makes the Date constructor throw.
            If Date.Now.Month < CurrentConfiguration.StartAcademicYearMonth Then
                Return New Date(Date.Now.Year - 1, CurrentConfiguration.StartAcademicYearMonth, 1)
            Else
                Return New Date(Date.Now.Year, CurrentConfiguration.StartAcademicYearMonth, 1)
            End If
        End Get
    End Property

    Public Shared ReadOnly Property DefaultStartDate As Date
        Get
            Dim StartDate As Date = Date.Now.Date

            ' Moves to the next academic year once more than ten months in: with start 1 September
            ' Y, 2 July Y+1 gives 1 September Y+1, while 1 July Y+1 stays as is.
            If StartDate > AcademicYearStart.AddMonths(10) Then
                StartDate = AcademicYearStart.AddMonths(12)
            End If

            Return StartDate
        End Get
    End Property

    Public Shared Function GetAcademicYearNo(StartDate As Date) As Integer

        ' Same rule as CurrentAcademicYearNo applied to any date, so with start month 9 a date in
        ' month 8 of Y gives Y-1.
        If StartDate.Month < CurrentConfiguration.StartAcademicYearMonth Then
            Return StartDate.Year - 1
        Else
            Return StartDate.Year
        End If

    End Function

End Class
