Imports System.ServiceModel
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.Client
Imports Tortenix.Xperios.ClientSDK
Imports Tortenix.Xperios.Components
Imports Tortenix.Xperios.Components.Client

Partial Public Class SLAHistoryViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Properties"
#Region "Group : AcademicYearTerm"
     'EditorSettings 
#Region "Begin User Code - AcademicYearTerm_BreakFromDate : Editor Settings"

#End Region
    ''' <summary>
    ''' Visibility is decided in three steps: user hook first, then view mode, then whether the
    ''' field has a value. The same order is used by every _Visible property in this class.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate")
                ' The user-code hook takes priority over the view mode. Hide and Show are final,
                ' and only Notspecified falls through to the default rule below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only ViewMode None looks at the value. Every other view mode shows the field
                    ' even when it is empty.
                    Select Case ViewMode
                        Case ViewModeType.None
                            If AcademicYearTerm_BreakFromDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                ' Any hook result other than Hide, Show or Notspecified hides the field. A value
                ' added to CheckVisibilityEnum stays hidden until it gets its own case here.
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_BreakToDate
    ''' </summary>
#Region "Begin User Code - AcademicYearTerm_BreakToDate : Editor Settings"

#End Region
    ''' <summary>
    ''' VSEditor ties this read-only property to column BreakToDate of tblAcademicYearTerm. The
    ''' value is read from the lookup on every access, with no caching, so it always follows
    ''' AcademicYearTerm_AcademicYearTermLK.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate")> _
    Public ReadOnly Property AcademicYearTerm_BreakToDate As Date?
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                ' The string literal is converted to Date? at runtime by implicit conversion,
                ' which parses it with the current culture's date rules. This branch runs only in
                ' design mode and returns before the lookup is read.
                Return "01-Jan-2000"
            End If
            '[End of allowed area]


            Dim _item As LKAcademicYearTermViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = AcademicYearTerm_AcademicYearTermLK
            '[End of allowed area]
            If _item Is Nothing Then
                ' With no lookup selected the result is Nothing. BreakToDate_Formatted turns that
                ' into blank text, and BreakToDate_Visible hides the field in ViewMode None.
                Return Nothing
            End If

            ' Nothing stored in the lookup passes through unchanged and is handled the same way as
            ' a missing lookup.
            Return _item.BreakToDate
            End Get
    End Property

    ''' <summary>
    ''' The display text for BreakToDate, with user-code override first and dd-MMM-yy formatting as
    ''' the default.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Formatted As String
        Get
            Dim ioRetVal As String = ""

            ' When the hook returns True, ioRetVal is returned as it stands and the default format
            ' below is skipped. A hook that returns True without setting it yields "".
            If UserGetFormattedValue("AcademicYearTerm_BreakToDate", ioRetVal) = False Then
                ' With no value, ioRetVal keeps its starting "", so an empty lookup shows as a
                ' blank field, not a placeholder date.
                If AcademicYearTerm_BreakToDate IsNot Nothing Then
                    ' The month abbreviation comes from CurrentUICulture, not CurrentCulture, and
                    ' the year has two digits. For example, the design-mode value 01-Jan-2000
                    ' renders as "01-Jan-00" under an English UI culture.
                    ioRetVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate)
                End If
            End If

            Return ioRetVal
        End Get
    End Property

    ' /// Standard EditorSettings Property - AcademicYearTerm_BreakToDate_Label
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Label As String
        Get
            Dim ioRetVal As String = ""

            ' Labels use the user hook first. Otherwise they use a language string keyed by the
            ' column name, with English fallback text.
            If UserGetLabelDsc("AcademicYearTerm_BreakToDate", ioRetVal) = False Then
                ' The key has no group prefix, so any field anywhere using the "BreakToDate" key
                ' shares one translation.
                ioRetVal = XperiosLanguage.GetLanguageString("BreakToDate", "Break To Date")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_BreakToDate_Visible
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.None
                            If AcademicYearTerm_BreakToDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_DefaultFirstSession
    ''' </summary>
#Region "Begin User Code - AcademicYearTerm_DefaultFirstSession : Editor Settings"

#End Region
    ''' <summary>
    ''' Unlike the break dates, this is a non-nullable Date, so it never reports an absent value;
    ''' see the Nothing handling below.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultFirstSession")> _
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession As Date
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                ' Same implicit string-to-Date conversion as the break dates, returned before the
                ' lookup is read.
                Return "01-Jan-2000"
            End If
            '[End of allowed area]


            Dim _item As LKAcademicYearTermViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = AcademicYearTerm_AcademicYearTermLK
            '[End of allowed area]
            If _item Is Nothing Then
                ' The property is a non-nullable Date, so Nothing here becomes the default Date
                ' value rather than an empty one. A missing lookup and a stored default date look
                ' the same to every caller.
                Return Nothing
            End If

            Return _item.DefaultFirstSession
            End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Formatted As String
        Get
            Dim ioRetVal As String = ""

            If UserGetFormattedValue("AcademicYearTerm_DefaultFirstSession", ioRetVal) = False Then
                ' Unlike the nullable date fields, there is no empty check before formatting. When
                ' the lookup is missing, the default Date value is formatted like any other date,
                ' so this text is never blank unless the user hook sets it.
                ioRetVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_DefaultFirstSession)
            End If

            Return ioRetVal
        End Get
    End Property

    ' /// Standard EditorSettings Property - AcademicYearTerm_DefaultFirstSession_Label
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("AcademicYearTerm_DefaultFirstSession", ioRetVal) = False Then
                ioRetVal = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_DefaultFirstSession_Visible
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultFirstSession_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.None
                            ' On a non-nullable Date, "= Nothing" compares against the default
                            ' Date value. A missing lookup therefore reaches this test as that
                            ' default and hides the field in ViewMode None.
                            If AcademicYearTerm_DefaultFirstSession = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_DefaultSessions
    ''' </summary>
#Region "Begin User Code - AcademicYearTerm_DefaultSessions : Editor Settings"

#End Region
    ''' <summary>
    ''' A Byte value taken straight from the lookup; there is no formatted text for it.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "DefaultSessions")> _
    Public ReadOnly Property AcademicYearTerm_DefaultSessions As Byte
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                ' Fixed design-mode value, returned before the lookup is read.
                Return 1
            End If
            '[End of allowed area]


            Dim _item As LKAcademicYearTermViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = AcademicYearTerm_AcademicYearTermLK
            '[End of allowed area]
            If _item Is Nothing Then
                ' Byte cannot hold Nothing, so a missing lookup returns 0, the same as a stored
                ' zero.
                Return Nothing
            End If

            Return _item.DefaultSessions
            End Get
    End Property


    ' /// Standard EditorSettings Property - AcademicYearTerm_DefaultSessions_Label
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("AcademicYearTerm_DefaultSessions", ioRetVal) = False Then
                ioRetVal = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_DefaultSessions_Visible
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_DefaultSessions_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("AcademicYearTerm_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This rule ignores the value. Under Notspecified the field shows in every
                    ' view mode, ViewMode None included, even when the value is 0.
                    Select Case ViewMode
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_BreakFromDate1
    ''' </summary>
#Region "Begin User Code - AcademicYearTerm_BreakFromDate1 : Editor Settings"

#End Region
    ''' <summary>
    ''' Nullable like BreakToDate. A missing lookup gives Nothing, which blanks
    ''' BreakFromDate1_Formatted and hides the field in ViewMode None.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate1")> _
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1 As Date?
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            '[End of allowed area]


            Dim _item As LKAcademicYearTermViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = AcademicYearTerm_AcademicYearTermLK
            '[End of allowed area]
            If _item Is Nothing Then
                Return Nothing
            End If

            Return _item.BreakFromDate1
            End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Formatted As String
        Get
            Dim ioRetVal As String = ""

            If UserGetFormattedValue("AcademicYearTerm_BreakFromDate1", ioRetVal) = False Then
                ' The same empty guard as BreakToDate: no value gives "".
                If AcademicYearTerm_BreakFromDate1 IsNot Nothing Then
                    ioRetVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate1)
                End If
            End If

            Return ioRetVal
        End Get
    End Property

    ' /// Standard EditorSettings Property - AcademicYearTerm_BreakFromDate1_Label
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("AcademicYearTerm_BreakFromDate1", ioRetVal) = False Then
                ioRetVal = XperiosLanguage.GetLanguageString("BreakFromDate1", "Break From Date 1")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_BreakFromDate1_Visible
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate1_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.None
                            If AcademicYearTerm_BreakFromDate1 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_BreakToDate1
    ''' </summary>
#Region "Begin User Code - AcademicYearTerm_BreakToDate1 : Editor Settings"

#End Region
    ''' <summary>
    ''' Nullable. A missing lookup gives Nothing, which blanks BreakToDate1_Formatted and hides the
    ''' field in ViewMode None.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate1")> _
    Public ReadOnly Property AcademicYearTerm_BreakToDate1 As Date?
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            '[End of allowed area]


            Dim _item As LKAcademicYearTermViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = AcademicYearTerm_AcademicYearTermLK
            '[End of allowed area]
            If _item Is Nothing Then
                Return Nothing
            End If

            Return _item.BreakToDate1
            End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Formatted As String
        Get
            Dim ioRetVal As String = ""

            If UserGetFormattedValue("AcademicYearTerm_BreakToDate1", ioRetVal) = False Then
                If AcademicYearTerm_BreakToDate1 IsNot Nothing Then
                    ioRetVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate1)
                End If
            End If

            Return ioRetVal
        End Get
    End Property

    ' /// Standard EditorSettings Property - AcademicYearTerm_BreakToDate1_Label
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("AcademicYearTerm_BreakToDate1", ioRetVal) = False Then
                ioRetVal = XperiosLanguage.GetLanguageString("BreakToDate1", "Break To Date 1")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_BreakToDate1_Visible
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate1_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.None
                            If AcademicYearTerm_BreakToDate1 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_BreakFromDate2
    ''' </summary>
#Region "Begin User Code - AcademicYearTerm_BreakFromDate2 : Editor Settings"

#End Region
    ''' <summary>
    ''' Nullable. A missing lookup gives Nothing, which blanks BreakFromDate2_Formatted and hides
    ''' the field in ViewMode None.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakFromDate2")> _
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2 As Date?
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            '[End of allowed area]


            Dim _item As LKAcademicYearTermViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = AcademicYearTerm_AcademicYearTermLK
            '[End of allowed area]
            If _item Is Nothing Then
                Return Nothing
            End If

            Return _item.BreakFromDate2
            End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Formatted As String
        Get
            Dim ioRetVal As String = ""

            If UserGetFormattedValue("AcademicYearTerm_BreakFromDate2", ioRetVal) = False Then
                If AcademicYearTerm_BreakFromDate2 IsNot Nothing Then
                    ioRetVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakFromDate2)
                End If
            End If

            Return ioRetVal
        End Get
    End Property

    ' /// Standard EditorSettings Property - AcademicYearTerm_BreakFromDate2_Label
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("AcademicYearTerm_BreakFromDate2", ioRetVal) = False Then
                ioRetVal = XperiosLanguage.GetLanguageString("BreakFromDate2", "Break From Date 2")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_BreakFromDate2_Visible
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakFromDate2_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakFromDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.None
                            If AcademicYearTerm_BreakFromDate2 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_BreakToDate2
    ''' </summary>
#Region "Begin User Code - AcademicYearTerm_BreakToDate2 : Editor Settings"

#End Region
    ''' <summary>
    ''' Nullable. A missing lookup gives Nothing, which blanks BreakToDate2_Formatted and hides the
    ''' field in ViewMode None.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "BreakToDate2")> _
    Public ReadOnly Property AcademicYearTerm_BreakToDate2 As Date?
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            '[End of allowed area]


            Dim _item As LKAcademicYearTermViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = AcademicYearTerm_AcademicYearTermLK
            '[End of allowed area]
            If _item Is Nothing Then
                Return Nothing
            End If

            Return _item.BreakToDate2
            End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Formatted As String
        Get
            Dim ioRetVal As String = ""

            If UserGetFormattedValue("AcademicYearTerm_BreakToDate2", ioRetVal) = False Then
                If AcademicYearTerm_BreakToDate2 IsNot Nothing Then
                    ioRetVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_BreakToDate2)
                End If
            End If

            Return ioRetVal
        End Get
    End Property

    ' /// Standard EditorSettings Property - AcademicYearTerm_BreakToDate2_Label
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("AcademicYearTerm_BreakToDate2", ioRetVal) = False Then
                ioRetVal = XperiosLanguage.GetLanguageString("BreakToDate2", "Break To Date 2")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_BreakToDate2_Visible
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_BreakToDate2_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("AcademicYearTerm_BreakToDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.None
                            If AcademicYearTerm_BreakToDate2 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_OpenOrganisationInvoicing
    ''' </summary>
#Region "Begin User Code - AcademicYearTerm_OpenOrganisationInvoicing : Editor Settings"

#End Region
    ''' <summary>
    ''' Nullable. A missing lookup or an unset date gives Nothing, which blanks the formatted text
    ''' and hides the field in ViewMode None.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationInvoicing")> _
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing As Date?
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            '[End of allowed area]


            Dim _item As LKAcademicYearTermViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = AcademicYearTerm_AcademicYearTermLK
            '[End of allowed area]
            If _item Is Nothing Then
                Return Nothing
            End If

            Return _item.OpenOrganisationInvoicing
            End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim ioRetVal As String = ""

            If UserGetFormattedValue("AcademicYearTerm_OpenOrganisationInvoicing", ioRetVal) = False Then
                If AcademicYearTerm_OpenOrganisationInvoicing IsNot Nothing Then
                    ioRetVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenOrganisationInvoicing)
                End If
            End If

            Return ioRetVal
        End Get
    End Property

    ' /// Standard EditorSettings Property - AcademicYearTerm_OpenOrganisationInvoicing_Label
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("AcademicYearTerm_OpenOrganisationInvoicing", ioRetVal) = False Then
                ioRetVal = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_OpenOrganisationInvoicing_Visible
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationInvoicing_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.None
                            If AcademicYearTerm_OpenOrganisationInvoicing Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_OpenIndividualInvoicing
    ''' </summary>
#Region "Begin User Code - AcademicYearTerm_OpenIndividualInvoicing : Editor Settings"

#End Region
    ''' <summary>
    ''' Nullable, with the same empty handling as OpenOrganisationInvoicing.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenIndividualInvoicing")> _
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing As Date?
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            '[End of allowed area]


            Dim _item As LKAcademicYearTermViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = AcademicYearTerm_AcademicYearTermLK
            '[End of allowed area]
            If _item Is Nothing Then
                Return Nothing
            End If

            Return _item.OpenIndividualInvoicing
            End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Formatted As String
        Get
            Dim ioRetVal As String = ""

            If UserGetFormattedValue("AcademicYearTerm_OpenIndividualInvoicing", ioRetVal) = False Then
                If AcademicYearTerm_OpenIndividualInvoicing IsNot Nothing Then
                    ioRetVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenIndividualInvoicing)
                End If
            End If

            Return ioRetVal
        End Get
    End Property

    ' /// Standard EditorSettings Property - AcademicYearTerm_OpenIndividualInvoicing_Label
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("AcademicYearTerm_OpenIndividualInvoicing", ioRetVal) = False Then
                ioRetVal = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_OpenIndividualInvoicing_Visible
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualInvoicing_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.None
                            If AcademicYearTerm_OpenIndividualInvoicing Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_OpenOrganisationApplicationInvoicing
    ''' </summary>
#Region "Begin User Code - AcademicYearTerm_OpenOrganisationApplicationInvoicing : Editor Settings"

#End Region
    ''' <summary>
    ''' Nullable, with the same empty handling as OpenOrganisationInvoicing.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenOrganisationApplicationInvoicing")> _
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing As Date?
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            '[End of allowed area]


            Dim _item As LKAcademicYearTermViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = AcademicYearTerm_AcademicYearTermLK
            '[End of allowed area]
            If _item Is Nothing Then
                Return Nothing
            End If

            Return _item.OpenOrganisationApplicationInvoicing
            End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim ioRetVal As String = ""

            If UserGetFormattedValue("AcademicYearTerm_OpenOrganisationApplicationInvoicing", ioRetVal) = False Then
                If AcademicYearTerm_OpenOrganisationApplicationInvoicing IsNot Nothing Then
                    ioRetVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenOrganisationApplicationInvoicing)
                End If
            End If

            Return ioRetVal
        End Get
    End Property

    ' /// Standard EditorSettings Property - AcademicYearTerm_OpenOrganisationApplicationInvoicing_Label
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("AcademicYearTerm_OpenOrganisationApplicationInvoicing", ioRetVal) = False Then
                ioRetVal = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_OpenOrganisationApplicationInvoicing_Visible
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.None
                            If AcademicYearTerm_OpenOrganisationApplicationInvoicing Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_OpenIndividualApplicationInvoicing
    ''' </summary>
#Region "Begin User Code - AcademicYearTerm_OpenIndividualApplicationInvoicing : Editor Settings"

#End Region
    ''' <summary>
    ''' Nullable, with the same empty handling as OpenOrganisationInvoicing.
    ''' </summary>
    <VSEditor("tblAcademicYearTerm", "OpenIndividualApplicationInvoicing")> _
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing As Date?
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            '[End of allowed area]


            Dim _item As LKAcademicYearTermViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = AcademicYearTerm_AcademicYearTermLK
            '[End of allowed area]
            If _item Is Nothing Then
                Return Nothing
            End If

            Return _item.OpenIndividualApplicationInvoicing
            End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim ioRetVal As String = ""

            If UserGetFormattedValue("AcademicYearTerm_OpenIndividualApplicationInvoicing", ioRetVal) = False Then
                If AcademicYearTerm_OpenIndividualApplicationInvoicing IsNot Nothing Then
                    ioRetVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYearTerm_OpenIndividualApplicationInvoicing)
                End If
            End If

            Return ioRetVal
        End Get
    End Property

    ' /// Standard EditorSettings Property - AcademicYearTerm_OpenIndividualApplicationInvoicing_Label
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("AcademicYearTerm_OpenIndividualApplicationInvoicing", ioRetVal) = False Then
                ioRetVal = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - AcademicYearTerm_OpenIndividualApplicationInvoicing_Visible
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.None
                            If AcademicYearTerm_OpenIndividualApplicationInvoicing Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

#End Region
#Region "Group : ActivityPlan"
    ''' <summary>
    ''' Standard EditorSettings Property - ActivityPlan_ActivityPlanDsc
    ''' </summary>
#Region "Begin User Code - ActivityPlan_ActivityPlanDsc : Editor Settings"

#End Region
    ''' <summary>
    ''' MaxLength 100 is declared only on the attribute. This getter returns the lookup text as it
    ''' is, without shortening it.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)> _
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc As String
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                ' The design-mode placeholder text is returned before the lookup is read.
                Return "(ActivityPlanDsc Value)"
            End If
            '[End of allowed area]


            Dim _item As LKActivityPlanViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = ActivityPlan_ActivityPlanLK
            '[End of allowed area]
            If _item Is Nothing Then
                ' A missing lookup gives Nothing, which the visibility test below treats the same
                ' as a blank description.
                Return Nothing
            End If

            Return _item.ActivityPlanDsc
            End Get
    End Property


    ' /// Standard EditorSettings Property - ActivityPlan_ActivityPlanDsc_Label
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("ActivityPlan_ActivityPlanDsc", ioRetVal) = False Then
                ' The language key and the fallback text differ here. The key is "ActivityPlanDsc"
                ' but the English fallback is "Activity Plan".
                ioRetVal = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - ActivityPlan_ActivityPlanDsc_Visible
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.None
                            ' VB string equality treats Nothing and "" as equal. This one test
                            ' hides the field both when the lookup is missing and when the
                            ' description is blank.
                            If ActivityPlan_ActivityPlanDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - ActivityPlan_ServiceType
    ''' </summary>
#Region "Begin User Code - ActivityPlan_ServiceType : Editor Settings"

#End Region
    ''' <summary>
    ''' ServiceType is a non-nullable Guid, so a missing lookup cannot be told apart by a null
    ''' check.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ServiceType")> _
    Public ReadOnly Property ActivityPlan_ServiceType As Guid
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                ' A fixed design-mode value, returned before the lookup is read.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            '[End of allowed area]


            Dim _item As LKActivityPlanViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = ActivityPlan_ActivityPlanLK
            '[End of allowed area]
            If _item Is Nothing Then
                ' Guid is a value type, so Nothing here becomes the default Guid rather than an
                ' absent value. Callers cannot tell a missing lookup apart by a null check.
                Return Nothing
            End If

            Return _item.ServiceType
            End Get
    End Property


    ' /// Standard EditorSettings Property - ActivityPlan_ServiceType_Label
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceType_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("ActivityPlan_ServiceType", ioRetVal) = False Then
                ioRetVal = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - ActivityPlan_ServiceType_Visible
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ServiceType_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This rule ignores the value. Under Notspecified the field shows in every
                    ' view mode, ViewMode None included.
                    Select Case ViewMode
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - ActivityPlan_Debtor
    ''' </summary>
#Region "Begin User Code - ActivityPlan_Debtor : Editor Settings"

#End Region
    ''' <summary>
    ''' Debtor is Guid?, so unlike ServiceType a missing lookup gives a real empty value, which
    ''' Debtor_Visible tests.
    ''' </summary>
    <VSEditor("tblActivityPlan", "Debtor")> _
    Public ReadOnly Property ActivityPlan_Debtor As Guid?
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            '[End of allowed area]


            Dim _item As LKActivityPlanViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = ActivityPlan_ActivityPlanLK
            '[End of allowed area]
            If _item Is Nothing Then
                ' With no lookup selected the result is Nothing. In ViewMode None that hides the
                ' field, the same as a plan with no debtor.
                Return Nothing
            End If

            ' A Nothing debtor on the plan passes through unchanged.
            Return _item.Debtor
            End Get
    End Property


    ' /// Standard EditorSettings Property - ActivityPlan_Debtor_Label
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Debtor_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("ActivityPlan_Debtor", ioRetVal) = False Then
                ioRetVal = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If

            Return ioRetVal
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - ActivityPlan_Debtor_Visible
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Debtor_Visible As Boolean
        Get
            '[Add/Remove code between this comment and the end comment block]	
            Select Case UserCodeCheckVisibility("ActivityPlan_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeType.None
                            ' The field is hidden in ViewMode None when the lookup is missing or
                            ' the plan has no debtor.
                            If ActivityPlan_Debtor Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            'Add/Remove View Modes here - currently display for all!
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            '[End of allowed area]
        End Get
    End Property

    ''' <summary>
    ''' Standard EditorSettings Property - ActivityPlan_ContactCategory
    ''' </summary>
#Region "Begin User Code - ActivityPlan_ContactCategory : Editor Settings"

#End Region
    ''' <summary>
    ''' ContactCategory is a non-nullable Integer taken from the plan lookup.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ContactCategory")> _
    Public ReadOnly Property ActivityPlan_ContactCategory As Integer
        Get
            '[Add/Remove code between this comment and the end comment block]
            If Bootstrapper.IsDesignMode = True Then
                ' A fixed design-mode value, returned before the lookup is read.
                Return 1
            End If
            '[End of allowed area]


            Dim _item As LKActivityPlanViewModel
            '[Add/Remove code between this comment and the end comment block]
            _item = ActivityPlan_ActivityPlanLK
            '[End of allowed area]
            If _item Is Nothing Then
                ' Integer cannot hold Nothing, so a missing lookup returns 0, the same as a stored
                ' zero.
                Return Nothing
            End If

            Return _item.ContactCategory
            End Get
    End Property


    ' /// Standard EditorSettings Property - ActivityPlan_ContactCategory_Label
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ContactCategory_Label As String
        Get
            Dim ioRetVal As String = ""

            If UserGetLabelDsc("ActivityPlan_ContactCategory", ioRetVal) = False Then
                ' The key and fallback follow the column name. Any field using the
                ' "ContactCategory" key shares this translation.
                ioRetVal = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If

            Return ioRetVal
        End Get
    End Property


#End Region
#End Region
End Class
