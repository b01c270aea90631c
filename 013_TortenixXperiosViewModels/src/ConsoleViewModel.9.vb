' Holds console state tied to the signed-in user, plus two long-running polling loops.
' NotificationParams, AutoCollapse and ApplyAreaFilter write straight to the current user model
' and call UpdateUserDetailsAsync in the background. CheckForInput checks device idle time once a
' minute to return to the home display, refresh the welcome image or fetch adverts, and
' FireOffSoftwareUpdateCheckTask polls for updates every five minutes. RefreshCurrentUser applies
' the configured culture and contact language to the calling thread, resolves the area filter
' label, and raises change notifications for the filter flags and status bar.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Constants
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataAccess
Imports Tortenix.Xperios.DataProxy.Interface
Imports Tortenix.Xperios.DataProxy
Imports System.Net.WebRequestMethods
Imports SkiaSharp
Imports Microsoft.Win32
Imports Tortenix.Xperios.ViewModels.Input
Imports System.Windows.Controls
Imports System.Globalization
Imports System.Threading

Partial Public Class ConsoleViewModel
    Inherits BaseViewModel
    Implements IConsoleViewModel
    Implements IHelpPopup

#Region "Declarations"

    ''' <summary>
    ''' Gates NotificationParams: until this is True, a new value is stored but not processed.
    ''' </summary>
    Private Initialised As Boolean

    Private m_NotificationParams As JsonCommandLineArgs

#End Region 'Declarations

#Region "Enumerations"

#End Region 'Enumerations

#Region "Properties"

    Public Property NotificationParams As JsonCommandLineArgs
        Get
            Return m_NotificationParams
        End Get
        Set(value As JsonCommandLineArgs)
            ' Processing runs only when ChangePropertyValue reports a change and the view model is
            ' initialised. It is started on the thread pool without being awaited, so the setter
            ' returns at once.
            If ChangePropertyValue(Of JsonCommandLineArgs)(m_NotificationParams, value, "") Then
                If Initialised Then
                    Task.Run(Async Function()
                                 Await ProcessNotificationParamsAsync()
                             End Function)
                End If
            End If
        End Set
    End Property

    Public Property AutoCollapse As Boolean
        Get
            ' With no current user the getter returns False, so bindings can read it before
            ' sign-in.
            Return If(XperiosViewModel.CurrentUserModel Is Nothing, False, XperiosViewModel.CurrentUserModel?.AutoCollapse)
        End Get
        Set(value As Boolean)
            ' Unlike the getter, the setter needs a current user model. The saved state is then
            ' sent through UpdateUserDetailsAsync without waiting for it.
            XperiosViewModel.CurrentUserModel.AutoCollapse = value

            Task.Run(Async Function()
                         Await UpdateUserDetailsAsync()
                     End Function)
        End Set
    End Property

    Public Property ApplyAreaFilter As Boolean Implements IConsoleViewModel.ApplyAreaFilter
        Get
            Return If(XperiosViewModel.CurrentUserModel Is Nothing, False, XperiosViewModel.CurrentUserModel?.ApplyAreaFilter)
        End Get
        Set(value As Boolean)
            XperiosViewModel.CurrentUserModel.ApplyAreaFilter = value
            RaisePropertyChanged(NameOf(ApplyAreaFilter))

            ' RefreshCurrentUser recomputes FilterAreaDsc from the new flag: an area label when
            ' on, empty when off.
            RefreshCurrentUser()

            ' The lookup collection is told to re-filter and rebuild its list so lookups reflect
            ' the new area setting.
            If Me.DisplayContainerViewModel IsNot Nothing AndAlso Me.DisplayContainerViewModel.LKViewModelCollection IsNot Nothing Then
                Me.DisplayContainerViewModel.LKViewModelCollection.FilterChanged()
                Me.DisplayContainerViewModel.LKViewModelCollection.RefreshLookupList()
            End If

            Task.Run(Async Function()
                         Await UpdateUserDetailsAsync()
                     End Function)
        End Set
    End Property

#End Region 'Properties

#Region "Constructor"

#End Region 'Constructor

#Region "Methods"

    ''' <summary>
    ''' Blocks forever and is meant to run on its own thread. Any exception from the sleep,
    ''' including an interrupt or abort, ends the loop, which is how the thread stops.
    ''' </summary>
    Public Sub CheckForInput()
        While (True)
            Try
                System.Threading.Thread.Sleep(60000) '1 Minute
            Catch ex As System.Threading.ThreadInterruptedException
                Exit While
            Catch ex As System.Threading.ThreadAbortException
                Exit While
            Catch ex As Exception
                Exit While
            End Try

            Try
                Dim lastInput As Date = Bootstrapper.PlatformHelper.GetLastDeviceInput()
                ' Example: last input at 10:00, so from the tick after 10:15 the idle branch runs.
                If Date.Now > lastInput.AddMinutes(15) Then
                    If DisplayMode = ConsoleViewDisplayModeEnum.RecordCardDataDisplay Then
                        If DisplayContainerViewModel IsNot Nothing AndAlso DisplayContainerViewModel.RecordCardViewModel IsNot Nothing Then
                            ' A record card left open in any view mode other than ListView keeps
                            ' the display. A missing record card view model always falls back to
                            ' Home.
                            If DisplayContainerViewModel.RecordCardViewModel.ViewMode = RecordCardViewModeEnum.ListView Then
                                DisplayMode = ConsoleViewDisplayModeEnum.Home
                            End If
                        Else
                            DisplayMode = ConsoleViewDisplayModeEnum.Home
                        End If
                    Else
                        ' Outside the record card display, the welcome image is re-announced once
                        ' more than two minutes have passed since LastHomeDisplay.
                        If Date.Now > LastHomeDisplay.AddMinutes(2) Then
                            RaisePropertyChanged(NameOf(ProductWelcomeImageStream))
                        End If
                    End If
                End If

                ' Because the loop ticks each minute, every tick after one minute idle starts
                ' another advert fetch. Errors in a tick are swallowed so the loop keeps running.
                If Date.Now > lastInput.AddMinutes(1) Then
                    Task.Run(Async Function()
                                 Await GetNextAdvertAsync()
                             End Function)
                End If
            Catch ex As Exception
            End Try
        End While
    End Sub

    Private Sub FireOffSoftwareUpdateCheckTask()
        ' The loop never ends once started. The delay of 300000 ms gives one update check every
        ' five minutes.
        If Bootstrapper.RunBackgroundThreads Then
            Task.Run(Async Function()
                         While (True)
                             Await UpdateManager.CheckForUpdateAsync()
                             ShowUpdateNotification = UpdateManager.UpdateAvailable
                             Await Task.Delay(300000)
                         End While
                     End Function)
        End If
    End Sub

#End Region 'Methods

#Region "Area Filter"

    ''' <summary>
    ''' Does nothing at all when there is no current configuration.
    ''' </summary>
    Public Sub RefreshCurrentUser() Implements IConsoleViewModel.RefreshCurrentUser
        If XperiosViewModel.CurrentConfiguration IsNot Nothing Then
            '20230928 - Set UI culture according to saved user culture

            Try
                Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
                Dim newCulture As CultureInfo = Nothing

                If XperiosViewModel.CurrentConfiguration.CultureCode IsNot Nothing AndAlso XperiosViewModel.CurrentConfiguration.CultureCode <> "" Then
                    ' A new culture is built only when the code differs from the thread's current
                    ' culture name, but Bootstrapper.UserCulture is set either way. An unknown
                    ' code throws here and is swallowed, leaving the thread culture as it was.
                    If XperiosViewModel.CurrentConfiguration.CultureCode <> culture.Name Then
                        newCulture = CultureInfo.CreateSpecificCulture(XperiosViewModel.CurrentConfiguration.CultureCode)
                    End If
                    Bootstrapper.UserCulture = XperiosViewModel.CurrentConfiguration.CultureCode
                End If

                If newCulture IsNot Nothing Then
                    Thread.CurrentThread.CurrentCulture = newCulture
                End If
            Catch ex As Exception
                'Do Nothing
            End Try

            Try
                Dim uiCulture As CultureInfo = Thread.CurrentThread.CurrentUICulture
                Dim newUICulture As CultureInfo = Nothing

                If XperiosViewModel.ZendevioContactViewModel.Language IsNot Nothing Then
                    ' Compared by two-letter language name. Example: code "de" against an English
                    ' UI gives CreateSpecificCulture("de"), that is de-DE. Only the calling
                    ' thread's UI culture changes.
                    If XperiosViewModel.ZendevioContactViewModel.Language.Language2Code <> uiCulture.TwoLetterISOLanguageName Then
                        newUICulture = CultureInfo.CreateSpecificCulture(XperiosViewModel.ZendevioContactViewModel.Language.Language2Code)
                    End If
                    Bootstrapper.UserLanguage = XperiosViewModel.ZendevioContactViewModel.Language.Language2Code
                End If

                If newUICulture IsNot Nothing Then
                    Thread.CurrentThread.CurrentUICulture = newUICulture
                End If
            Catch ex As Exception
                'Do Nothing
            End Try

            'Apply any area filtering
            If XperiosViewModel.CurrentUserModel.Area.HasValue AndAlso Me.ApplyAreaFilter Then
                ' The area description is fetched off-thread. FilterAreaDsc becomes the
                ' description plus " |" only on success; a failed reply leaves the previous value.
                Task.Run(Async Function()
                             Using client As New AreaProxy
                                 Dim areaModelReply = Await client.AreaLookupItemAsync(XperiosViewModel.CurrentUserModel.Area.Value)
                                 If areaModelReply.Success Then
                                     Me.FilterAreaDsc = areaModelReply.Model?.AreaDsc & " |"
                                 End If
                             End Using
                         End Function)
            Else
                ' Runs when the user has no area or the filter is off, so no stale label remains.
                Me.FilterAreaDsc = ""
            End If

            RaisePropertyChanged(NameOf(ApplyAreaFilter))
            RaisePropertyChanged(NameOf(ApplyAreaFilter_Visible))

            RefreshStatusBar()
        End If
    End Sub

#End Region

End Class
