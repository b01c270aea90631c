' Adds display support for a journal entry's narrative, date, number and value fields to the
' partial view model. Each `_Visible` property asks `UserCodeCheckVisibility` first, and a user
' verdict always wins. Only `UseDefault` falls through to the built-in rule: in View mode an empty
' field is hidden, and in any other mode it is shown. Each `_Formatted` property lets
' `UserGetFormattedValue` supply the text and formats the value itself only when that call returns
' False.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports System.Threading
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel

#Region "Class Level Methods"

#End Region

#Region "Xperios Model Methods"

#End Region

#Region "WinForms Model Methods"

#End Region

#Region "Properties"






















    Public Overrides ReadOnly Property Narrative_Visible() As Boolean
        Get
            ' The field name passed here keys the user visibility hook, so it must match the name
            ' used by whatever code answers that hook.
            Dim tCheckResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Narrative")
            Select Case tCheckResult
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Outside View mode the field is always shown, even when the narrative is
                    ' empty.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Narrative = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            ' This is reached only for an enum value not handled by the three cases, and such a
            ' value hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Gets the Formatted Value of the underlying databound property TransDate
    ''' </summary>
    Public ReadOnly Property TransDate_Formatted() As String
        Get
            Dim tResult As String = ""
            ' A True result means the user hook produced the text, and that text is returned as
            ' is.
            If Me.UserGetFormattedValue("TransDate", tResult) = False Then
                ' This uses the UI culture, giving a two-digit day, an abbreviated month name and
                ' a two-digit year.
                tResult = System.String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransDate)
            End If
            Return tResult
        End Get
    End Property



    Public Overrides ReadOnly Property TransDate_Visible() As Boolean
        Get
            Dim tCheckResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TransDate")
            Select Case tCheckResult
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing to `Nothing` tests for the type's default value, so an unset
                        ' date hides the field in View mode.
                        If Me.TransDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property








    Public Overrides ReadOnly Property TransNo_Visible() As Boolean
        Get
            Dim tCheckResult As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TransNo")
            Select Case tCheckResult
                Case TortenixCoreEnums.CheckVisibilityEnum.UserInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A default `TransNo`, for example zero for a numeric type, counts as
                        ' empty and is hidden in View mode.
                        If Me.TransNo = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Gets the Formatted Value of the underlying databound property TransValue
    ''' </summary>
    Public ReadOnly Property TransValue_Formatted() As String
        Get
            Dim tResult As String = ""
            If Me.UserGetFormattedValue("TransValue", tResult) = False Then
                ' With no provider given, the currency format follows the thread's current culture
                ' rather than the UI culture used for `TransDate`. For example, 1234.5 becomes
                ' "$1,234.50" under en-US.
                tResult = System.String.Format("{0:c}", Me.TransValue)
            End If
            Return tResult
        End Get
    End Property



#End Region

End Class
