Imports Tortenix.Xperios.Core

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel
    Public Async Function EnsureBooker_BookerLKLoadedAsync() As Task
    End Function

#Region "Booker Properties"
    ''' <summary>
    ''' Booker fields read from Booker_BookerLK and map to tblContact columns. Design mode never
    ''' reads Booker_BookerLK.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName As String
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(ContactName Value)"
            End If
            Return Booker_BookerLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Booker_ContactName), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_ContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            ' Nothing compares equal to "", so a missing booker record or an empty
                            ' name hides the field on screen.
                            If (Booker_ContactName = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                Return False
            End If
            Return Booker_BookerLK?.Individual
        End Get
    End Property
    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Booker_Individual), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return sVal
        End Get
    End Property
    ''' <summary>
    ''' The Individual flag is shown in every view mode whatever its value. Only user code can hide
    ''' it.
    ''' </summary>
    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_Individual))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory As Integer
        Get
            If (Bootstrapper.IsDesignMode = True) Then
                ' Design mode returns 1, not 0, so the category passes the zero check in the
                ' visibility rule below.
                Return 1
            End If
            Return Booker_BookerLK?.ContactCategory
        End Get
    End Property
    Public ReadOnly Property Booker_ContactCategory_Label As String
        Get
            Dim sVal As String = ""
            If (UserGetLabelDsc(NameOf(Booker_ContactCategory), sVal) = False) Then
                sVal = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return sVal
        End Get
    End Property
    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_ContactCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Core.TortenixCoreEnums.ViewModeEnum.Screen
                            ' For an Integer, Nothing means 0. A category of 0, which is also what
                            ' a missing value gives, hides the field on screen.
                            If (Booker_ContactCategory = Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


End Class
