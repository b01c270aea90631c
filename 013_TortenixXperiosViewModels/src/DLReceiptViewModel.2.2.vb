' Gives a receipt record's columns their screen visibility, tooltip and display text, each
' property first asking a user-code hook and only then applying its own default. The three hooks
' are UserCodeCheckVisibility, UserDefinedToolTip and UserGetFormattedValue. Every visibility
' property maps the hook's answer the same way, and a CheckOther answer hands the decision to the
' current ViewMode and whether the column holds a value. Formatting properties use the hook's text
' whenever the hook reports True, and otherwise build the string from the raw column.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>This is the DLReceiptViewModel VB class API for the following table:
''' <list type = "bullet" >
'''
''' <item>[tblDLReceipt]</item>
'''
'''
''' </list></summary>
Partial Public Class DLReceiptViewModel


#Region "  dlReceipt  "


#Region " Column: PaySlipNo "

    ''' <summary>ColumnName: PaySlipNo </summary>
    Public ReadOnly Property PaySlipNo_Visible() As Boolean
        Get
            ' The hook's answer decides directly except for CheckOther: an IsVisible answer yields
            ' False and ShowBool yields True. Any value not listed, including CheckOther falling
            ' through nowhere, ends at the Case Else and hides the column.
            Select Case Me.UserCodeCheckVisibility("PaySlipNo")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    ' Only the _Record_ view mode looks at the value, so every other mode shows
                    ' the column even when it is empty.
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._Record_
                            ' In VB a string compared with "" is also equal when it is Nothing, so
                            ' a missing pay slip number hides the column just as an empty one
                            ' does.
                            If Me.PaySlipNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>ColumnName: PaySlipNo </summary>
    Public ReadOnly Property PaySlipNo_ToolTip As String
        Get
            ' Because VB's = treats Nothing as equal to "", a Nothing from the hook is returned as
            ' "", so callers never receive Nothing from this property.
            Dim mycheck As String = Me.UserDefinedToolTip("PaySlipNo")
            If mycheck = "" Then
                Return ""
            Else
                Return mycheck
            End If
        End Get
    End Property

#End Region

#Region "  Column: ReceiptType. <Summary> Receipt Type. </Summary>"



























#End Region

#Region "  Format Function: ReceiptType_Formatted  "


#End Region

#Region " Column: Status "



    ''' <summary>ColumnName: Status </summary>
    Public Overrides ReadOnly Property Status_Visible() As Boolean
        Get
            ' Same mapping as PaySlipNo_Visible, but this overrides the base class's
            ' Status_Visible, so callers going through the base type get this logic.
            Select Case Me.UserCodeCheckVisibility("Status")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._Record_
                            ' Nothing and "" both count as empty here and hide the column in
                            ' _Record_ mode.
                            If Me.Status = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property





#End Region

#Region "  Format Function: Status_Formatted  "

    ''' <summary>
    ''' Formats the Status column for the Client.
    ''' <para>Label: Status</para>
    ''' <para>Data Type: char</para>
    ''' </summary>
    Public Overrides ReadOnly Property Status_Formatted() As String
        Get
            Dim myHint As String = ""
            ' A True result from the hook skips the default mapping and returns myHint as the hook
            ' left it.
            If Me.UserGetFormattedValue("Status", myHint) = False Then
                Dim Value_ As String
                Value_ = Me.Status
                ' A Nothing status is checked first so it gives "" rather than reaching the
                ' Select.
                If Value_ Is Nothing Then
                    myHint = ""
                Else
                    ' For example, a status of "P" gives "Pending", while "X" or a lowercase "a"
                    ' fall to Case Else and give "".
                    Select Case Value_
                        Case "A"
                            myHint = "Authorised"
                        Case "F"
                            myHint = "Failed"
                        Case "P"
                            myHint = "Pending"
                        Case Else
                            myHint = ""
                    End Select
                End If
            End If
            Return myHint
        End Get
    End Property

#End Region

#Region " Column: TransDate "



    ''' <summary>ColumnName: TransDate </summary>
    Public Overrides ReadOnly Property TransDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransDate")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._Record_
                            ' The comparison is against Nothing, the default value of the column's
                            ' type, so an unset date hides the column in _Record_ mode.
                            If Me.TransDate = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "  Format Function: TransDate_Formatted  "

    ''' <summary>
    ''' Formats the TransDate column for the Client.
    ''' <para>Label: Trans Date</para>
    ''' <para>Data Type: date</para>
    ''' </summary>
    Public ReadOnly Property TransDate_Formatted() As String
        Get
            Dim myHint As String = ""
            If Me.UserGetFormattedValue("TransDate", myHint) = False Then
                ' The pattern puts a two-digit day, the abbreviated month name and a two-digit
                ' year. The month name comes from the current UI culture, so the text changes with
                ' the user's language setting.
                myHint = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransDate)
            End If
            Return myHint
        End Get
    End Property

#End Region

#Region " Column: TransID "





#End Region

#Region " Column: TransNo "



    ''' <summary>ColumnName: TransNo </summary>
    Public Overrides ReadOnly Property TransNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransNo")
                Case CheckVisibilityEnum.IsVisible
                    Return False
                Case CheckVisibilityEnum.ShowBool
                    Return True
                Case CheckVisibilityEnum.CheckOther
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._Record_
                            ' As with TransDate, a TransNo equal to its type's default value
                            ' counts as empty and hides the column in _Record_ mode.
                            If Me.TransNo = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "  Format Function: TransValue_Formatted  "

    ''' <summary>
    ''' Formats the TransValue column for the Client.
    ''' <para>Label: Trans Value</para>
    ''' <para>Data Type: money</para>
    ''' </summary>
    Public ReadOnly Property TransValue_Formatted() As String
        Get
            Dim myHint As String = ""
            If Me.UserGetFormattedValue("TransValue", myHint) = False Then
                ' With no provider given, "c" uses the current culture's currency symbol, decimals
                ' and grouping. This is the thread's CurrentCulture, not the CurrentUICulture used
                ' for TransDate, so the two columns can follow different settings.
                myHint = String.Format("{0:c}", Me.TransValue)
            End If
            Return myHint
        End Get
    End Property

#End Region


#End Region

End Class
