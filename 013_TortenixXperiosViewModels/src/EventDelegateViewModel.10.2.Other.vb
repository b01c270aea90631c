Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class EventDelegateViewModel
    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property Booker_ArchivedDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Booker_ContactLK?.ArchivedDate
        End Get
    End Property
    Public ReadOnly Property Booker_ArchivedDate_Formatted As String
        Get
            Dim strText As String = ""
            If UserGetFormattedValue(NameOf(Booker_ArchivedDate), strText) Then Return strText
            ' Same display-only dd-MMM-yy format as the other dates, with an empty string when no
            ' date is stored.
            If Booker_ArchivedDate Is Nothing Then Return "" Else Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_ArchivedDate)
        End Get
    End Property
    Public ReadOnly Property Booker_ArchivedDate_Label As String
        Get
            Dim strText As String = ""
            If UserGetLabelDsc(NameOf(Booker_ArchivedDate), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("ArchivedDate", "Archived Date")
        End Get
    End Property
    Public ReadOnly Property Booker_ArchivedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_ArchivedDate))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Hidden only when there is no archived date; the Archive flag itself is not
                    ' consulted.
                    If Booker_ArchivedDate Is Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

End Class
