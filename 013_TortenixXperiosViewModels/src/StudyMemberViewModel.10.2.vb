Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region " Debtor Denormalised Columns "

#Region " Debtor_Town "

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            ' User code decides first: Hide and Show apply in every view mode, only Normal
            ' falls through to the built-in rule, and any other result hides the field.
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' Under the Normal rule an empty town is hidden only in View mode; in
                    ' every other mode the field shows.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Investigate the value of Debtor
                        If Debtor_Town = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property


#End Region

#Region " Debtor_County "

    <VSEditor("tblContact", "County", MaxLength:=50)> Public ReadOnly Property Debtor_County As String
        Get
            ' Design mode returns placeholder text so the field renders without a loaded
            ' debtor.
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            ' With no debtor lookup this returns Nothing. VB treats Nothing as equal to "", so
            ' the View-mode visibility test hides a missing debtor exactly as it hides an
            ' empty county.
            Return Debtor_DebtorLK?.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim lblText As String = ""
            ' A user-supplied label wins. Otherwise the language string is looked up by the
            ' bare column name, with the English text as its default. The user lookup uses the
            ' prefixed property name instead.
            If UserGetLabelDsc("Debtor_County", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("County", "County")
            Return lblText
        End Get
    End Property


    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Investigate the value of Debtor
                        If Debtor_County = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property


#End Region

#Region " Debtor_PostCode "

    <VSEditor("tblContact", "PostCode", MaxLength:=10)> Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("Debtor_PostCode", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return lblText
        End Get
    End Property


    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Investigate the value of Debtor
                        If Debtor_PostCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property


#End Region

#Region " Debtor_Email "

    <VSEditor("tblContact", "Email", MaxLength:=100)> Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Debtor_DebtorLK?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("Debtor_Email", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("Email", "Email")
            Return lblText
        End Get
    End Property


    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Investigate the value of Debtor
                        If Debtor_Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property


#End Region

#Region " Debtor_FinanceEmail "

    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)> Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("Debtor_FinanceEmail", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            Return lblText
        End Get
    End Property


    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Investigate the value of Debtor
                        If Debtor_FinanceEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property


#End Region

#Region " Debtor_Mobile1 "

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return lblText
        End Get
    End Property


    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Investigate the value of Debtor
                        If Debtor_Mobile1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property


#End Region

#Region " Debtor_LandLine1 "

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return lblText
        End Get
    End Property


    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'Investigate the value of Debtor
                        If Debtor_LandLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property


#End Region

#Region " Debtor_ZendevioContactID "

    <VSEditor("tblContact", "ZendevioContactID")> Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return lblText
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The contact ID is nullable, so the View-mode test is for Nothing
                        ' rather than an empty string. A missing debtor also yields Nothing
                        ' here.
                        If Debtor_ZendevioContactID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return (False)
            End Select
        End Get
    End Property

#End Region

#Region " Debtor_BlockAllCommunication "

    <VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing debtor gives Nothing, which converts to False for this Boolean
            ' property, so "no debtor" and "not blocked" read the same.
            Return Debtor_DebtorLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return lblText
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' Under the Normal rule this flag shows in both view and edit modes, even
                    ' when it is False.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return (False)
            End Select
        End Get
    End Property

#End Region


#End Region

#Region " Debtor Column "

    <VSEditor("tblDebtor", "Archive")> Public ReadOnly Property Debtor_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' As with BlockAllCommunication, a missing debtor reads as False here.
            Return Debtor_DebtorLK?.Archive
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("Debtor_Archive", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return lblText
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' Under the Normal rule Archive shows in both modes whatever its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return (False)
            End Select
        End Get
    End Property

#End Region

#Region " InvoiceTransID DLInvoice "

#Region " DLInvoiceLK "

    ''' <summary>
    ''' Returns the lookup's EnsureLoadedAsync task. It returns an already completed task when
    ''' InvoiceTransID is Nothing or its invoice is already cached.
    ''' </summary>
    Public Function EnsureInvoiceTransID_DLInvoiceLKLoadedAsync() As Threading.Tasks.Task
        ' When InvoiceTransID is Nothing, the ?. yields Nothing, and "Nothing <> True" is also
        ' Nothing, which If treats as False. So no load starts and a completed task comes
        ' back. A load is requested only when the cached lookup is missing or holds a
        ' different ID.
        If (InvoiceTransID?.Equals(m_InvoiceTransID_DLInvoiceLK?.ID) <> True) Then
            Return InvoiceTransID_DLInvoiceLK.EnsureLoadedAsync
        Else
            Return Task.CompletedTask
        End If
    End Function

    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel

    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            If InvoiceTransID IsNot Nothing Then
                If (m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse (m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID)) Then
                    ' The load runs on the thread pool and is not awaited, so this getter
                    ' returns whatever instance is cached right now. Callers that need the
                    ' loaded fields await EnsureInvoiceTransID_DLInvoiceLKLoadedAsync instead.
                    Task.Run(Async Function() Await m_InvoiceTransID_DLInvoiceLK.EnsureLoadedAsync)
                End If
            Else
                ' Dropping the cache when there is no ID keeps a cleared InvoiceTransID from
                ' still returning the previous invoice's lookup.
                m_InvoiceTransID_DLInvoiceLK = Nothing
            End If
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' The value is stored before any ID check, so assigning Nothing clears the cached
            ' lookup but leaves InvoiceTransID as it was.
            m_InvoiceTransID_DLInvoiceLK = value
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing Then
                ' InvoiceTransID <> ID gives Nothing when InvoiceTransID is Nothing, so the
                ' explicit Is Nothing test is what lets the first assignment copy the ID
                ' across. The ID is written and the modified flag set only when the ID
                ' actually changes.
                If (InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID) OrElse (InvoiceTransID Is Nothing) Then
                    InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID 'Note: updating this will set the modified flag
                    ' An attached item flags its parent collection as modified rather than
                    ' itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Returns Nothing when InvoiceTransID is Nothing, because the lookup getter clears
            ' the cache in that case.
            Return InvoiceTransID_DLInvoiceLK?.DisplayName
        End Get
    End Property

#End Region

#Region " TransNo "

    <VSEditor("tblDLInvoice", "TransNo")> Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            ' Design mode returns 1 rather than 0, so the View-mode visibility rule would not
            ' hide the sample.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing invoice makes this Nothing, which converts to 0 for an Integer.
            Return InvoiceTransID_DLInvoiceLK?.TransNo
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("InvoiceTransID_TransNo", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
            Return lblText
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' "= Nothing" on an Integer compares with 0, so in View mode a
                        ' transaction number of 0 is hidden the same as a missing invoice.
                        If InvoiceTransID_TransNo = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return (False)
            End Select
        End Get
    End Property

#End Region

#Region " TransDate "

    <VSEditor("tblDLInvoice", "TransDate")> Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' With no invoice, Nothing converts to the default Date value.
            Return InvoiceTransID_DLInvoiceLK?.TransDate
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim propText As String = ""
            ' The fallback format is a two-digit day, the current culture's month abbreviation
            ' and a two-digit year. With no invoice the default Date formats as "01-Jan-01"
            ' under an English culture.
            If UserGetFormattedValue("InvoiceTransID_TransDate", propText) = False Then propText = String.Format("{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            Return propText
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("InvoiceTransID_TransDate", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
            Return lblText
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing a Date with Nothing tests for the default Date, so a
                        ' missing invoice hides the date in View mode.
                        If InvoiceTransID_TransDate = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return (False)
            End Select
        End Get
    End Property

#End Region

#Region " Debtor "

    <VSEditor("tblDLInvoice", "Debtor")> Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return InvoiceTransID_DLInvoiceLK?.Debtor
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("InvoiceTransID_Debtor", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return lblText
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    ' Under the Normal rule the debtor shows in both modes, and its value is
                    ' never tested.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return (False)
            End Select
        End Get
    End Property

#End Region

#Region " TransValue "

    <VSEditor("tblDLInvoice", "TransValue")> Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            ' Design mode returns 1 so the currency format and the nonzero visibility rule
            ' show a sample.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing invoice reads as 0.
            Return InvoiceTransID_DLInvoiceLK?.TransValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim propText As String = ""
            ' "c" uses the current culture's currency format. For example, 1234.5 becomes
            ' "£1,234.50" under en-GB and "$1,234.50" under en-US, and a missing invoice shows
            ' the culture's zero amount.
            If UserGetFormattedValue("InvoiceTransID_TransValue", propText) = False Then propText = String.Format("{0:c}", InvoiceTransID_TransValue)
            Return propText
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("InvoiceTransID_TransValue", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            Return lblText
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Against a Decimal, Nothing means 0, so in View mode a zero
                        ' transaction value is hidden as well as a missing invoice.
                        If InvoiceTransID_TransValue = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return (False)
            End Select
        End Get
    End Property

#End Region

#Region " PaidValue "

    <VSEditor("tblDLInvoice", "PaidValue")> Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return InvoiceTransID_DLInvoiceLK?.PaidValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim propText As String = ""
            If UserGetFormattedValue("InvoiceTransID_PaidValue", propText) = False Then propText = String.Format("{0:c}", InvoiceTransID_PaidValue)
            Return propText
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("InvoiceTransID_PaidValue", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            Return lblText
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Normal
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same rule applies to paid value: an invoice with nothing paid
                        ' yet (PaidValue 0) hides this field in View mode.
                        If InvoiceTransID_PaidValue = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else : Return (False)
            End Select
        End Get
    End Property

#End Region

#Region " Status "

    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)> Public ReadOnly Property InvoiceTransID_Status As String
        Get
            ' The design-mode code "D" formats as "Disputed" through the formatter below.
            If Bootstrapper.IsDesignMode Then Return "D"
            ' A missing invoice gives Nothing, which the formatter turns into an empty string.
            Return InvoiceTransID_DLInvoiceLK?.Status
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim propText As String = ""
            ' A user-formatted value wins. Otherwise single-letter codes map to fixed English
            ' words that are not looked up through XperiosLanguage, and Nothing or any
            ' unlisted code gives "".
            If UserGetFormattedValue("InvoiceTransID_Status", propText) = False Then
                If InvoiceTransID_Status Is Nothing Then
                    propText = ""
                Else
                    ' Each case tests for one exact code string. For example, "N" shows
                    ' "Normal" and "R" shows "Review".
                    Select Case InvoiceTransID_Status
                        Case "D" : propText = "Disputed"
                        Case "N" : propText = "Normal"
                        Case "P" : propText = "Pending"
                        Case "R" : propText = "Review"
                        Case Else : propText = ""
                    End Select
                End If
            End If
            Return propText
        End Get
    End Property


    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim lblText As String = ""
            If UserGetLabelDsc("InvoiceTransID_Status", lblText) = False Then lblText = XperiosLanguage.GetLanguageString("Status", "Status")
            Return lblText
        End Get
    End Property


#End Region

#End Region

End Class
