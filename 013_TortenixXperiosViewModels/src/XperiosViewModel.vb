' Holds application-wide shared state for the view models, such as install flags, the current
' configuration, customer, user and booker, per-entity filter flags and a lookup limit. The
' academic-year members derive year numbers and boundaries from the configured start month, so
' CurrentConfiguration must be set before any of them is read. Error logging turns an exception
' and its inner exceptions into a chain of ErrorContext objects and sends it through an error-log
' proxy on a background task. A message is shown if the server reports failure or the write
' throws. A lazily created shared help command passes its parameter to the help manager.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.IO

Partial Public Class XperiosViewModel

    Public Shared Property WEBView2Installed As Boolean

    Public Shared Property DotNet8Installed As Boolean

    Public Shared Property CurrentConfiguration As Configuration_SelectSummaryModel

    Public Shared Property DesktopTasksViewModel As DesktopTasksViewModel

    Public Shared Property CloseAction As Action

    Public Shared Property WebView2Version As String

    Public Shared Property QuitStartup As Boolean = False

    Public Shared Property DisplayWindows As Dictionary(Of Integer, List(Of IBaseViewModel))

    Public Shared Property CurrentCustomerModel As CustomerModel

    Public Shared Property CurrentUserModel As UserModel

    ''' <summary>
    ''' The booker a booker lookup selects when it loads. A blank model until a booker is made
    ''' current: its ID matches no booker, so none is selected.
    ''' </summary>
    Public Shared Property CurrentLKBookerModel As New LKBookerModel

    Public Shared Property UseLicence As Boolean = True

    Public Shared Property LastCheckedForUpdate As Date

    Public Shared Property IncludeArchive As Boolean = False

    Public Shared Property ConsoleViewModel As IConsoleViewModel

    Public Shared Property DatabaseManagerViewModel As DatabaseManagerViewModel

    Public Shared Property LookupTakeNo As Integer = 2500

    Public Shared Property ZendevioContactViewModel As ZendevioContactViewModel

    Public Shared Property IsMessagingAvailable As Boolean = False

    Public Shared Property IsUpdatingAvailable As Boolean = False

    Public Shared Property SystemMaintenanceDateTime As Date

    Public Shared Property SchoolsRequireFilter As Boolean = False

    Public Shared Property PupilsRequireFilter As Boolean = False

    Public Shared Property DebtorsRequireFilter As Boolean = False

    Public Shared Property BookersRequireFilter As Boolean = False

    Public Shared Property TeachersRequireFilter As Boolean = False

    ''' <summary>
    ''' A public field rather than a property: it starts empty, and every caller reads and changes
    ''' the same list.
    ''' </summary>
    Public Shared BankHolidayModelList As New List(Of BankHolidayModel)

    ''' <summary>
    ''' Returns the Academic Year corresponding to Current Date
    ''' </summary>
    ''' <returns></returns>
    Public Shared ReadOnly Property CurrentAcademicYearNo As Integer
        Get
            ' With a start month of 9, month 10 of year Y gives Y, and month 3 of year Y gives Y -
            ' 1.
            If Date.Now.Month >= CurrentConfiguration.StartAcademicYearMonth Then
                Return Date.Now.Year
            Else
                Return Date.Now.Year - 1
            End If
        End Get
    End Property

    Public Shared ReadOnly Property AcademicYearEnd As Date
        Get
            Dim CurrentDate = Date.Now
            ' The year ends the day before the next start. With a start month of 9, in month 10 of
            ' Y the result is the last day of month 8 of Y + 1.
            If CurrentDate.Month >= CurrentConfiguration.StartAcademicYearMonth Then
                Dim yt = New Date(Date.Now.Year + 1, CurrentConfiguration.StartAcademicYearMonth, 1)
                yt = yt.AddDays(-1)
                Return yt
            Else
                Dim yt = New Date(Date.Now.Year, CurrentConfiguration.StartAcademicYearMonth, 1)
                yt = yt.AddDays(-1)
                Return yt
            End If
        End Get
    End Property

    Public Shared ReadOnly Property AcademicYearStart As Date
        Get
            If Date.Now.Month >= CurrentConfiguration.StartAcademicYearMonth Then
                ' The start is the first day of the start month in the calendar year that
                ' CurrentAcademicYearNo returns.
                Return New Date(Date.Now.Year, CurrentConfiguration.StartAcademicYearMonth, 1)
            Else
                Return New Date(Date.Now.Year - 1, CurrentConfiguration.StartAcademicYearMonth, 1)
            End If
        End Get
    End Property

    Public Shared ReadOnly Property DefaultStartDate As Date
        Get
            Dim StartDate = Date.Now.Date
            ' Today's date is kept unless it is past the first day of the year's final month. Then
            ' the first day of the next academic year is used. With a start month of 9 in Y, day 2
            ' of month 8 of Y + 1 gives day 1 of month 9 of Y + 1. Day 1 of month 8 itself is not
            ' greater, so it stays as today.
            If StartDate > AcademicYearStart.AddMonths(11) Then StartDate = AcademicYearStart.AddMonths(12)
            Return StartDate
        End Get
    End Property

    ''' <summary>
    ''' Check is Academic year Start Date
    ''' </summary>
    ''' <param name="StartDate"></param>
    ''' <returns></returns>
    Public Shared Function GetAcademicYearNo(StartDate As Date) As Integer
        ' The same month test as CurrentAcademicYearNo, applied to the given date. The day of the
        ' month has no effect.
        If StartDate.Month >= CurrentConfiguration.StartAcademicYearMonth Then
            Return StartDate.Year
        Else
            Return StartDate.Year - 1
        End If
    End Function

    ''' <summary>
    ''' Merge Toolbar Lists
    ''' </summary>
    ''' <param name="MasterList"></param>
    ''' <param name="AppendList"></param>
    Shared Sub MergeToolbars(MasterList As List(Of ToolBarItem), AppendList As List(Of ToolBarItem))
        ' MasterList is changed in place. Items already in it keep their place and win over
        ' appended items with the same key. Because MasterList grows inside the loop, a later item
        ' in AppendList that repeats an earlier item's key is skipped too.
        For Each ToolBarItem In AppendList
            If Not MasterList.Any(Function(x) x.ToolBarItemKey = ToolBarItem.ToolBarItemKey) Then
                MasterList.Add(ToolBarItem)
            End If
        Next
    End Sub

    Private Shared m_HelpButtonPopupCommand As Object
    Shared ReadOnly Property HelpButtonPopupCommand As Object
        Get
            ' In design mode nothing is cached, so a real command is still created on the first
            ' read at run time.
            If Bootstrapper.IsDesignMode Then Return Nothing
            If m_HelpButtonPopupCommand Is Nothing Then
                ' Created once through the resolved ICommandFactory and reused afterwards. Its
                ' can-execute check always returns True.
                m_HelpButtonPopupCommand = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory).CreateCommandInstance(AddressOf HelpButtonPopupCommandExecute, Function() HelpButtonPopupCommandCanExecute())
            End If
            Return m_HelpButtonPopupCommand
        End Get
    End Property
    Private Shared Function HelpButtonPopupCommandCanExecute() As Boolean
        Return True
    End Function
    Public Shared Sub HelpButtonPopupCommandExecute(Param As Object)
        ' Any exception from resolving the help manager or showing the popup is caught, and the
        ' call ends with no further action.
        Try
            CType(Bootstrapper.Resolve(GetType(IHelpManager)), IHelpManager).DisplayHelpPopup(Param)
        Catch ex As Exception

        End Try
    End Sub

    Public Shared ReadOnly Property LogFolder As String
        Get
            ' The second argument is True only when the data manager instance is SQLite. "Logs" is
            ' appended to the folder the platform helper returns.
            Return Path.Combine(Bootstrapper.PlatformHelper.ApplicationDataFolder("Xperios", (ProxyHelper.DataMgrInstance = DataEnums.DataMgrInstanceEnum.SQLite)), "Logs")
        End Get
    End Property

    Public Shared Sub LogError(ex As Exception, MethodName As String, AdditionalInformation As String)
        Dim ErrorContext = New ErrorContext() With {
            .Message = ex.Message,
            .StackTrace = ex.StackTrace,
            .MethodName = MethodName,
            .AdditionalInformation = AdditionalInformation
        }
        ' The inner exception chain is copied before the background call, so the log holds one
        ' nested context per exception level.
        If ex.InnerException IsNot Nothing Then AddInnerError(ErrorContext, ex.InnerException, MethodName)
        ' The task is started and not awaited, so the caller returns at once. Failures during the
        ' write are handled inside LogErrorAsync.
        Task.Run(Function() LogErrorAsync(ErrorContext))
    End Sub

    ''' <summary>
    ''' Recursive: each level becomes the InnerErrorContext of the level above. A missing stack
    ''' trace becomes an empty string, and every level reuses the outer method name.
    ''' </summary>
    Private Shared Sub AddInnerError(ErrorContext As Core.ErrorContext, ex As Exception, MethodName As String)
        Dim StackTrace = ""
        If ex.StackTrace IsNot Nothing Then StackTrace = ex.StackTrace
        ErrorContext.InnerErrorContext = New ErrorContext() With {
            .Message = ex.Message,
            .StackTrace = StackTrace,
            .MethodName = MethodName
        }
        If ex.InnerException IsNot Nothing Then AddInnerError(ErrorContext.InnerErrorContext, ex.InnerException, MethodName)
    End Sub

    Public Shared Async Function LogErrorAsync(ErrorContext As Core.ErrorContext) As Task
        Dim ServerReply As ServerReplyContext = Nothing
        ' Changes the passed context itself. If AdditionalInformation was Nothing, &= treats it as
        ' an empty string.
        ErrorContext.AdditionalInformation &= vbCrLf & " Version " & System.Reflection.Assembly.GetCallingAssembly().GetName().Version.ToString()
        Try
            Dim UserID As Guid? = Nothing
            ' UserID stays Nothing when no user is current, for example before sign-in.
            If CurrentUserModel IsNot Nothing Then UserID = CurrentUserModel.UserID
            ' The Using block disposes the proxy after the write, whether it succeeds or throws.
            Using ErrorLogProxy = Bootstrapper.Resolve(Of IErrorLogProxy)()
                ServerReply = Await ErrorLogProxy.WriteErrorLogAsync(ErrorContext, UserID)
            End Using
            ' A failed reply does not throw. The reply's context is marked non-fatal, and then the
            ' original error's title and message are shown.
            If ServerReply.Success = False Then
                ServerReply.ErrorContext.IsFatal = False
                Bootstrapper.PlatformHelper.DisplayMessage(ErrorContext.Title, ErrorContext.Message)
            End If
        Catch ex As Exception
            ' Reached when resolving the proxy or the write throws. The message combines the
            ' original error with the logging error.
            Bootstrapper.PlatformHelper.DisplayErrorMessage("Log Error", "The system has a problem writing details of an error to the error log. The original error was : " & ErrorContext.Message & vbCrLf & "The error writing to the error log was " & ex.Message & vbCrLf & "Please report this to Tortenix Support", True)
        End Try
    End Function

    Public Shared Async Function LogErrorAsync(Message As String, MethodName As String, AdditionalInormation As String) As Task
        ' The built context has no stack trace or inner context. Only the three given values are
        ' logged, plus the version appended above.
        Await LogErrorAsync(New ErrorContext() With {.Message = Message, .MethodName = MethodName, .AdditionalInformation = AdditionalInormation})
    End Function

#Region " Private Properties & Methods "

#End Region

End Class
