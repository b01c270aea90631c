Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel
    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property Booker_ArchivedDate As Date?
        Get
            ' In design mode a fixed sample value is returned, so a designer can render the
            ' field without loading a contact.
            If Bootstrapper.IsDesignMode = True Then
                ' This is a design-time sample only. It does not come from the booker contact.
                Return CDate("01-Jan-2000")
            End If
            ' This is Nothing when there is no booker contact or when the contact has no
            ' archived date. The _Formatted and _Visible members rely on that Nothing to show
            ' a blank or to hide the field.
            Return Booker_ContactLK?.ArchivedDate
        End Get
    End Property

    Public ReadOnly Property Booker_ArchivedDate_Formatted() As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("Booker_ArchivedDate", ret) = False Then
                If Booker_ArchivedDate.HasValue Then
                    ' The month abbreviation follows CurrentUICulture, not CurrentCulture. For
                    ' example, 5 March 2024 shows as "05-Mar-24" under an English UI culture.
                    ' Nothing is written when the date is empty, so the result stays "".
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_ArchivedDate)
                End If
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Booker_ArchivedDate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Booker_ArchivedDate", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ArchivedDate", "Archived Date")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Booker_ArchivedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ArchivedDate")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View

                            ' Only a missing date hides the field, and only in View mode. In
                            ' every other mode the field stays visible even when empty so it
                            ' can be shown as a blank.
                            If Booker_ArchivedDate Is Nothing Then
                                Return False
                            End If
                    End Select
                    ' This is reached for every mode except View, and for View when a date is
                    ' present.
                    Return True
            End Select
            Return False
        End Get
    End Property

End Class
