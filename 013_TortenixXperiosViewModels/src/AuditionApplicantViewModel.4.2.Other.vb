Imports Tortenix.Xperios.Core

Partial Public Class AuditionApplicantViewModel
    <VSEditor("tblContact", "ArchivedDate")>
    Public ReadOnly Property Booker_ArchivedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' As with ActiveToDate, the design sample gives HasValue True, so the field shows
                ' in design view.
                Return "01-Jan-2000" 'No Design mode value set in Table tblContact for field ArchivedDate
            End If
            Return Me.Booker_ContactLK?.ArchivedDate
        End Get
    End Property
    Public ReadOnly Property Booker_ArchivedDate_Formatted As String
        Get
            Dim formatString = ""
            If Not UserGetFormattedValue("Booker_ArchivedDate", formatString) Then
                ' With no ArchivedDate the text stays "", and the read-only rule below hides the
                ' field.
                If Booker_ArchivedDate.HasValue Then
                    formatString = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_ArchivedDate)
                End If
            End If
            Return formatString
        End Get
    End Property


    Public ReadOnly Property Booker_ArchivedDate_Label As String
        Get
            Dim lblString = ""
            If Not UserGetLabelDsc("Booker_ArchivedDate", lblString) Then
                lblString = XperiosLanguage.GetLanguageString("ArchivedDate", "Archived Date")
            End If
            Return lblString
        End Get
    End Property

    Public ReadOnly Property Booker_ArchivedDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Booker_ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                        'Read Only Mode. Only show if value is set
                        If Not Booker_ArchivedDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
