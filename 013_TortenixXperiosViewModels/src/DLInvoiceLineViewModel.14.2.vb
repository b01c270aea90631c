' Adds read-only, lookup-backed properties to the invoice line view model that describe the
' remission identified by the line's Remission key. Remission_RemissionLK resolves that key to an
' LKRemissionViewModel and caches the match. Every derived property reads through it: display
' name, full description, type, value and online flag. In design mode these return fixed
' placeholder values instead. Each field's label, formatted text and visibility first let user
' code override the result, then fall back to language strings, fixed text or view-mode rules.
Imports Microsoft.VisualBasic
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel

#Region " New LookupValues Accessiors "

#Region " ConsentDate3 (tblPupil) "



#End Region

#Region " ConsentDate4 (tblPupil) "




#End Region

#Region " ConsentDate5 (tblPupil) "




#End Region

#Region " ConsentDate6 (tblPupil) "




#End Region

#Region " ConsentGiven1 (tblPupil) "



#End Region

#Region " ConsentGiven2 (tblPupil) "



#End Region

#Region " ConsentGiven3 (tblPupil) "



#End Region

#Region " ConsentGiven4 (tblPupil) "



#End Region

#Region " ConsentGiven5 (tblPupil) "



#End Region

#Region " ConsentGiven6 (tblPupil) "



#End Region

#Region " Remission_RemissionType (tblRemission) "

    ''' <summary>
    ''' Resolves the remission lookup entry in a fixed order. If the parent collection is owned by a
    ''' RemissionViewModel, that owner's own lookup entry is returned directly. If the lookup list
    ''' that would be searched (the parent collection's, or this line's own when there is no parent)
    ''' is Nothing, the result is Nothing. Otherwise the cached entry is used or refreshed.
    ''' </summary>
    Public Property Remission_RemissionLK() As LKRemissionViewModel
        Get
            ' Without a Remission key nothing is resolved, and the cached field is ignored.
            If Me.Remission IsNot Nothing Then

                If Me.ParentCollection IsNot Nothing _
                        AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing _
                        AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(RemissionViewModel) Then
                    Return CType(Me.ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.RemissionLK Is Nothing Then
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.RemissionLK Is Nothing Then
                    Return Nothing
                Else
                    Dim ID As Guid
                    ' The cache is trusted only while its ID still equals Remission. After the key
                    ' changes, for example from A to B, the next read rescans the list and
                    ' replaces the A entry with the B entry.
                    If Me.m_Remission_RemissionLK Is Nothing OrElse Me.m_Remission_RemissionLK.ID <> Me.Remission Then
                        'The m_Remission_RemissionLK is either not currently set or contains the incorrect entry in
                        'the look-up table (stale pointer). Check the Remission Look-up table for
                        'the correct entry.
                        If Me.ParentCollection IsNot Nothing Then
                            ' A line inside a collection always searches the collection's shared
                            ' lookup list, never its own. Exit For keeps the first entry with a
                            ' matching ID, so with duplicate IDs the earliest one wins.
                            For Each itm As LKRemissionViewModel In Me.ParentCollection.RemissionLK
                                ID = itm.ID
                                If ID = Me.Remission Then
                                    m_Remission_RemissionLK = itm
                                    Exit For
                                End If
                            Next
                        Else
                            ' A detached line falls back to its own lookup list, which must be
                            ' non-Nothing here because of the earlier check.
                            For Each itm As LKRemissionViewModel In Me.RemissionLK
                                ID = itm.ID
                                If ID = Me.Remission Then
                                    m_Remission_RemissionLK = itm
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_Remission_RemissionLK
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As LKRemissionViewModel)
            ' The field is stored even when Value is Nothing, but Remission is not cleared in that
            ' case.
            m_Remission_RemissionLK = Value
            If m_Remission_RemissionLK IsNot Nothing Then
                ' The key is only written, and the modified flag only raised, when the ID actually
                ' differs. Reassigning the entry already referenced leaves the line unmodified.
                If Me.Remission Is Nothing OrElse Me.Remission <> m_Remission_RemissionLK.ID() Then
                    Me.Remission = m_Remission_RemissionLK.ID()
                    ' An attached line reports the change on its parent collection rather than on
                    ' itself.
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Remission_DisplayName() As String
        Get
            If Not Me.IsDesignMode() Then
                ' The null-conditional yields Nothing when no lookup entry resolves.
                Return Me.Remission_RemissionLK?.DisplayName
            Else
                Return "(DisplayName)"
            End If
        End Get
    End Property

#End Region

#Region " Remission_RemissionDsc (tblRemission) "


    ''' <summary>
    ''' Visibility follows a shared pattern. A True or False answer from user code wins outright.
    ''' Otherwise the field is hidden only in Search view mode when its value is empty; VB string
    ''' equality treats Nothing as equal to "", so a missing value also hides it.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            If Me.Remission_RemissionDsc = "" Then
                                Return False
                            End If
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " Remission_RemissionFullDsc (tblRemission) "
    ''' <summary>
    ''' The editor attribute ties this property to the RemissionFullDsc column of tblRemission, with
    ''' a 500-character limit.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property Remission_RemissionFullDsc() As String
        Get
            If Not Me.IsDesignMode() Then
                Return Me.Remission_RemissionLK?.RemissionFullDsc
            Else
                Return "(RemissionFullDsc Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Label() As String
        Get
            Dim Label As String = ""
            ' User code may supply the label through the ByRef argument and returns True to keep
            ' it. Otherwise the language string keyed "RemissionFullDsc" is used, with "Remission
            ' Full" as the default text.
            If Me.UserGetLabelDsc("Remission_RemissionFullDsc", Label) = False Then
                Label = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            If Me.Remission_RemissionFullDsc = "" Then
                                Return False
                            End If
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " Remission_RemissionType (tblRemission) "
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType() As String
        Get
            If Not Me.IsDesignMode() Then
                Return Me.Remission_RemissionLK?.RemissionType
            Else
                ' "P" is the placeholder so the designer shows the percentage case.
                Return "P"
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Formatted() As String
        Get
            Dim tmp As String = ""
            ' Without a user override, the code maps to fixed English text. "P" becomes
            ' "Percentage Remission" and "V" becomes "Value Remission". Any other code, or no
            ' resolved entry, gives "".
            If Me.UserGetFormattedValue("Remission_RemissionType", tmp) = False Then
                If Me.Remission_RemissionType Is Nothing Then
                    tmp = ""
                Else
                    Select Case Me.Remission_RemissionType
                        Case "P"
                            tmp = "Percentage Remission"
                        Case "V"
                            tmp = "Value Remission"
                        Case Else
                            tmp = ""
                    End Select
                End If
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("Remission_RemissionType", Label) = False Then
                Label = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            If Me.Remission_RemissionType = "" Then
                                Return False
                            End If
                    End Select
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Only user code can hide this option. There is no view-mode rule here, so the fall-through
    ''' and the final return both give True.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the percentage option: visible unless user code returns False.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " Remission_RemissionValue (tblRemission) "

    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue() As Single
        Get
            If Not Me.IsDesignMode() Then
                Return Me.Remission_RemissionLK?.RemissionValue
            Else
                Return 1
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Formatted() As String
        Get
            Dim tmp As String = ""
            If Me.UserGetFormattedValue("Remission_RemissionValue", tmp) = False Then
                ' An empty format specifier gives the Single's default text for the current
                ' culture; a value of 12.5, for example, becomes "12.5".
                tmp = String.Format("{0:}", Me.Remission_RemissionValue)
            End If
            Return tmp

        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("Remission_RemissionValue", Label) = False Then
                Label = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In Search mode a value of exactly 0 hides the field, the numeric
                            ' counterpart of the empty-string rule.
                            If Me.Remission_RemissionValue = 0 Then
                                Return False
                            End If
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " Remission_AvailableOnline (tblRemission) "
    <VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property Remission_AvailableOnline() As Boolean
        Get
            ' Outside design mode the flag comes from the resolved lookup entry; the design-mode
            ' placeholder is False.
            If Not Me.IsDesignMode() Then
                Return Me.Remission_RemissionLK?.AvailableOnline
            Else
                Return False
            End If
        End Get
    End Property


#End Region

#End Region

End Class
