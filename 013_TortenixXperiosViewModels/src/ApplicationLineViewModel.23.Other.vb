Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel
    ''' <summary>
    ''' Gets the Contact's 'ArchivedDate'
    ''' </summary>
    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property Contact2ID_ArchivedDate() As Date?
        Get
            ' The design-mode sample date is built by CDate from text, so it is parsed with the
            ' current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' This is Nothing when there is no linked contact. The formatter then returns "" and
            ' display view hides the field.
            Return Contact2ID_ContactLK?.ArchivedDate
        End Get
    End Property

    ''' <summary>
    ''' The hook's formatted text takes priority over the built-in date format, even for a missing
    ''' date.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ArchivedDate_Formatted As String
        Get
            Dim strReturn As String = ""
            If UserGetFormattedValue(NameOf(Contact2ID_ArchivedDate), strReturn) Then Return strReturn
            ' A missing date returns "" here, so String.Format never receives Nothing.
            If Not Contact2ID_ArchivedDate.HasValue Then Return ""
            ' This uses CurrentUICulture, while the numeric fields use the thread's current
            ' culture. Month abbreviations therefore follow the UI language. For example, 1
            ' January 2000 gives "01-Jan-00" under an English UI culture. The year is only two
            ' digits.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_ArchivedDate)
        End Get
    End Property

    Public ReadOnly Property Contact2ID_ArchivedDate_Label() As String
        Get
            Dim strReturn As String = ""
            If UserGetLabelDsc(NameOf(Contact2ID_ArchivedDate), strReturn) Then Return strReturn
            Return XperiosLanguage.GetLanguageString("ArchivedDate", "Archived Date")
        End Get
    End Property

    Public ReadOnly Property Contact2ID_ArchivedDate_Visible() As Boolean
        Get
            ' Hook first. Then in display view a missing ArchivedDate hides the field, and other
            ' modes show it.
            Select Case UserCodeCheckVisibility(NameOf(Contact2ID_ArchivedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Disabled : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Enabled : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DisplayView
                            ' Only HasValue is checked here. Any stored date, however old, makes
                            ' the field visible.
                            If Not Contact2ID_ArchivedDate.HasValue Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

End Class
