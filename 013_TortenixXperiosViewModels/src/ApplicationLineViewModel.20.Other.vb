Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ApplicationLineViewModel
    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property Contact1ID_ArchivedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' This is nullable, so a missing contact gives Nothing, and the formatted value
            ' becomes an empty string.
            Return Contact1ID_ContactLK?.ArchivedDate
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ArchivedDate_Formatted As String
        Get
            Dim lc As String = ""
            If UserGetFormattedValue("Contact1ID_ArchivedDate", lc) Then Return lc
            ' An absent archived date is shown as an empty string rather than a formatted default
            ' date.
            If Contact1ID_ArchivedDate Is Nothing Then Return "" Else Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact1ID_ArchivedDate)
        End Get
    End Property
    Public ReadOnly Property Contact1ID_ArchivedDate_Label As String
        Get
            Dim lc As String = ""
            If UserGetLabelDsc("Contact1ID_ArchivedDate", lc) Then Return lc
            Return Xperios.ViewModels.XperiosLanguage.GetLanguageString("ArchivedDate", "Archived Date")
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ArchivedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Contact1ID_ArchivedDate Is Nothing Then Return False
                        Return True
                    End If

                    ' Not in Browse Mode, so must be shown when editing
                    Return True

            End Select

            Return False
        End Get
    End Property

End Class
