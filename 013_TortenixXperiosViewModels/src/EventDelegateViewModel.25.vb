' Exposes fields read from PupilID_PupilLK (a pupil premium flag and numbered consent dates) as
' raw values with label, display-string and visibility companions, and resolves the Remission Guid
' into a lookup view model. Each companion first asks a user hook keyed by the property name and
' falls back to a built-in default only when that hook returns False. Values are read through a
' null-conditional on PupilID_PupilLK, so they are Nothing whenever that lookup is not loaded. In
' design mode, fixed sample values are returned instead. The remission lookup is cached in
' m_Remission_RemissionLK and searched for again whenever the cached item's ID no longer matches
' Remission; its setter writes the ID back and flags the modified state.
Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Public Partial Class EventDelegateViewModel

#Region "tblPupil.PupilPremium"

    ''' <summary>
    ''' The key passed to UserGetLabelDsc matches the property-name prefix. When the hook supplies
    ''' no label, the language string "PupilPremium" is used, with "Pupil Premium" passed as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim lLabel As String = ""
            If (Not UserGetLabelDsc("PupilID_PupilPremium", lLabel)) Then lLabel = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from the user hook are final. Contextual resolves to True in every ViewMode
    ''' because the inner Select has only a Case Else. Any other hook result hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Contextual
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "tblPupil.ConsentDate1"

    ''' <summary>
    ''' In design mode this returns 1 January 2000, so a designer has a value to render. At run time
    ''' the null-conditional read gives Nothing both when PupilID_PupilLK is not loaded and when the
    ''' date itself is empty.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return PupilID_PupilLK?.ConsentDate1
        End Get
    End Property

    ''' <summary>
    ''' A value from UserGetFormattedValue wins. Otherwise a stored date is rendered as day,
    ''' abbreviated month and two-digit year in the current UI culture: 5 March 2021 gives
    ''' "05-Mar-21" under an English culture. An empty date leaves the empty string.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim lFormat As String = ""
            ' The single-line nested If formats the date only when the hook returned False and the
            ' date has a value.
            If (Not UserGetFormattedValue("PupilID_ConsentDate1", lFormat)) Then If (PupilID_ConsentDate1.HasValue) Then lFormat = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
            Return lFormat
        End Get
    End Property


    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim lLabel As String = ""
            If (Not UserGetLabelDsc("PupilID_ConsentDate1", lLabel)) Then lLabel = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Unlike the pupil premium flag, Contextual here depends on the data: in Form view the field
    ''' is hidden when no date is stored, and every other view mode shows it regardless.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Contextual
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : If (Not PupilID_ConsentDate1.HasValue) Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "tblPupil.ConsentDate2"

    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return PupilID_PupilLK?.ConsentDate2
        End Get
    End Property

    ''' <summary>
    ''' Same precedence as the first consent date's display string, keyed on "PupilID_ConsentDate2";
    ''' a hook must use this exact key to override it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim lFormat As String = ""
            If (Not UserGetFormattedValue("PupilID_ConsentDate2", lFormat)) Then If (PupilID_ConsentDate2.HasValue) Then lFormat = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
            Return lFormat
        End Get
    End Property


    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim lLabel As String = ""
            If (Not UserGetLabelDsc("PupilID_ConsentDate2", lLabel)) Then lLabel = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Contextual, this is visible in Form view only when ConsentDate2 holds a value.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Contextual
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : If (Not PupilID_ConsentDate2.HasValue) Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "tblPupil.ConsentDate3"

    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return PupilID_PupilLK?.ConsentDate3
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim lFormat As String = ""
            If (Not UserGetFormattedValue("PupilID_ConsentDate3", lFormat)) Then If (PupilID_ConsentDate3.HasValue) Then lFormat = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
            Return lFormat
        End Get
    End Property


    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim lLabel As String = ""
            If (Not UserGetLabelDsc("PupilID_ConsentDate3", lLabel)) Then lLabel = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            Return lLabel
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Contextual
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Form : If (Not PupilID_ConsentDate3.HasValue) Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "tblPupil.ConsentDate4"

    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return PupilID_PupilLK?.ConsentDate4
        End Get
    End Property




#End Region

#Region "tblPupil.ConsentDate5"





#End Region

#Region "tblPupil.ConsentDate6"





#End Region

#Region "tblPupil.ConsentGiven1"



#End Region

#Region "tblPupil.ConsentGiven2"



#End Region

#Region "tblPupil.ConsentGiven3"



#End Region

#Region "tblPupil.ConsentGiven4"



#End Region

#Region "tblPupil.ConsentGiven5"



#End Region

#Region "tblPupil.ConsentGiven6"



#End Region

#Region "tblRemission.RemissionID"

#Region "LK"

    ''' <summary>
    ''' Resolves the Remission Guid to a lookup item. The checks run in order: no Remission gives
    ''' Nothing; a parent view model whose exact type is RemissionViewModel supplies its own lookup,
    ''' and subclasses do not match because GetType Is compares exact types; a missing lookup list
    ''' on the parent collection, or on this object when there is no parent, gives Nothing;
    ''' otherwise the cached item is reused or searched for.
    ''' </summary>
    Public Property Remission_RemissionLK As LKRemissionViewModel
        Get
            If Remission.HasValue Then
                ' If the ParentCollection is a RemissionViewModel, we want to use the LK from the RemissionViewModel
                If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(RemissionViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel

                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso RemissionLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is reused only while its ID equals Remission. A changed Remission,
                    ' for example one assigned directly rather than through this property's
                    ' setter, forces a fresh linear search by ID.
                    If m_Remission_RemissionLK Is Nothing OrElse m_Remission_RemissionLK.ID <> Remission Then
                        ' Clearing first means an ID absent from the list returns Nothing rather
                        ' than the stale item.
                        m_Remission_RemissionLK = Nothing
                        ' Whenever a parent exists, the parent collection's list is searched
                        ' instead of this object's own RemissionLK, and the first item with a
                        ' matching ID wins.
                        If ParentCollection IsNot Nothing Then
                            For Each lItem In ParentCollection.RemissionLK
                                If lItem.ID = Remission Then m_Remission_RemissionLK = lItem : Exit For
                            Next
                        Else
                            For Each lItem In RemissionLK
                                If lItem.ID = Remission Then m_Remission_RemissionLK = lItem : Exit For
                            Next
                        End If
                    End If
                    Return m_Remission_RemissionLK
                End If
            End If
            Return Nothing
        End Get

        Set(value As LKRemissionViewModel)
            ' The cache is replaced before any check. Assigning an item with the current ID
            ' therefore swaps the cached reference without marking anything modified, and
            ' assigning Nothing clears the cache but leaves Remission unchanged.
            m_Remission_RemissionLK = value
            If m_Remission_RemissionLK Is Nothing Then Return
            ' When Remission is empty, the <> comparison yields Nothing rather than True, so the
            ' explicit HasValue test is what lets the first assignment through.
            If (Remission <> m_Remission_RemissionLK.ID) OrElse (Not Remission.HasValue) Then
                Remission = New Guid?(m_Remission_RemissionLK.ID)
            Else
                Return
            End If
            ' An attached item reports the change on its parent collection, and a detached one
            ' flags itself.
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property Remission_DisplayName As String
        Get
            ' In design mode a placeholder string is shown. At run time Nothing is returned when
            ' no lookup item resolves.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return Remission_RemissionLK?.DisplayName
        End Get
    End Property

#End Region






#End Region

End Class
