' Decides which role tabs a contact record card shows and what colour each tab icon takes, and
' passes view/edit mode changes down to the role view models. Tabs are named by strings that match
' the TabIndexEnum names, and GetTabVisible and GetTabIconColour each branch on that string.
' Visibility comes from the ContactCategory flags, each role view model's Archive flag and
' EnsembleViewModel.IncludeArchive. Icon colour comes from archive state and SelectedTabIndex.
' ViewModeChanged runs the base handling first, then copies ViewMode to each existing role view
' model and turns it into a ContactDisplayMode.
Imports Tortenix.Core.ViewModels

Partial Public Class ContactViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.ContactModel)

#Region "Declarations"

    ''' <summary>
    ''' GetTabIconColour compares these values with SelectedTabIndex, so a tab is drawn as selected
    ''' only when its value here equals that index.
    ''' </summary>
    Public Enum TabIndexEnum
        Contact = 0
        User = 1
        Booker = 2
        Debtor = 3
        Pupil = 4
        Teacher = 5
        Repairer = 6
        School = 7
        Centre = 8
        Zendevio = 9
    End Enum

#End Region

#Region "Constructors"

#End Region

#Region "Methods"

#Region "Static"

#Region "CreateNew"
#End Region

#End Region

#Region "Instance"

    ''' <summary>
    ''' Gives False for every tab while ContactDisplayMode is AssociateContactMode. It also gives
    ''' False for "Contact" and for any name without a case, since those reach Case Else.
    ''' </summary>
    Public Overrides Function GetTabVisible(parameter As Object) As Boolean
        Dim result As Boolean = False

        If Me.ContactDisplayMode <> ContactDisplayModeEnum.AssociateContactMode Then

            ' A Nothing parameter compares as an empty string, matches no case and gives False.
            Select Case CType(parameter, String)

                Case "User"
                    ' ContactCategory is tested as a set of bit flags, so the tab needs the User
                    ' bit set, whatever other role bits are present.
                    If (Me.ContactCategory And ContactCategoryEnum.User) > 0 Then
                        ' With IncludeArchive on, the tab shows even when UserViewModel is
                        ' Nothing. With it off, the child must exist and not be archived. Example:
                        ' the User bit is set, IncludeArchive is False and UserViewModel.Archive
                        ' is True, so the tab stays hidden.
                        If EnsembleViewModel.IncludeArchive OrElse (Me.UserViewModel IsNot Nothing AndAlso Not Me.UserViewModel.Archive) Then
                            result = True
                        End If
                    End If
                ' Each remaining role tab repeats the same two checks, using its own category flag
                ' and its own view model.
                Case "Booker"
                    If (Me.ContactCategory And ContactCategoryEnum.Booker) > 0 Then
                        If EnsembleViewModel.IncludeArchive OrElse (Me.BookerViewModel IsNot Nothing AndAlso Not Me.BookerViewModel.Archive) Then
                            result = True
                        End If
                    End If
                Case "Debtor"
                    If (Me.ContactCategory And ContactCategoryEnum.Debtor) > 0 Then
                        If EnsembleViewModel.IncludeArchive OrElse (Me.DebtorViewModel IsNot Nothing AndAlso Not Me.DebtorViewModel.Archive) Then
                            result = True
                        End If
                    End If
                Case "Pupil"
                    If (Me.ContactCategory And ContactCategoryEnum.Pupil) > 0 Then
                        If EnsembleViewModel.IncludeArchive OrElse (Me.PupilViewModel IsNot Nothing AndAlso Not Me.PupilViewModel.Archive) Then
                            result = True
                        End If
                    End If
                Case "Teacher"
                    If (Me.ContactCategory And ContactCategoryEnum.Teacher) > 0 Then
                        If EnsembleViewModel.IncludeArchive OrElse (Me.TeacherViewModel IsNot Nothing AndAlso Not Me.TeacherViewModel.Archive) Then
                            result = True
                        End If
                    End If
                Case "Repairer"
                    If (Me.ContactCategory And ContactCategoryEnum.Repairer) > 0 Then
                        If EnsembleViewModel.IncludeArchive OrElse (Me.RepairerViewModel IsNot Nothing AndAlso Not Me.RepairerViewModel.Archive) Then
                            result = True
                        End If
                    End If
                Case "School"
                    If (Me.ContactCategory And ContactCategoryEnum.School) > 0 Then
                        If EnsembleViewModel.IncludeArchive OrElse (Me.SchoolViewModel IsNot Nothing AndAlso Not Me.SchoolViewModel.Archive) Then
                            result = True
                        End If
                    End If
                Case "Centre"
                    If (Me.ContactCategory And ContactCategoryEnum.Centre) > 0 Then
                        If EnsembleViewModel.IncludeArchive OrElse (Me.CentreViewModel IsNot Nothing AndAlso Not Me.CentreViewModel.Archive) Then
                            result = True
                        End If
                    End If
                Case "Zendevio"
                    ' Unlike the role tabs, this tab ignores ContactCategory and archive state. It
                    ' needs an access view model, read-only ViewMode and an Individual contact.
                    If Me.ZendevioAccessViewModel IsNot Nothing Then
                        If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                            If Me.Individual AndAlso Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                                result = True
                            End If
                        End If
                    End If
                Case Else
                    result = False

            End Select

        End If

        Return result
    End Function

    ''' <summary>
    ''' Archived tabs are red and the others blue. The highlight shade is used when the tab's index
    ''' equals SelectedTabIndex. Example: "Pupil" with an archived PupilViewModel while
    ''' SelectedTabIndex is 4 gives RedHighlight; any other index gives RedNormal.
    ''' </summary>
    Public Overrides Function GetTabIconColour(parameter As Object) As Tortenix.Core.ViewModels.TortenixCoreEnums.StandardColoursEnum

        ' An unassigned enum starts at zero (Contact). A name that reaches Case Else is therefore
        ' coloured as the Contact index, never archived: BlueHighlight when SelectedTabIndex is 0,
        ' otherwise BlueNormal.
        Dim tabIndex As TabIndexEnum
        Dim tabArchive As Boolean = False

        Select Case CType(parameter, String)

            Case "Contact"
                ' The Contact tab reflects the contact's own Archive flag rather than a child view
                ' model's.
                tabArchive = Me.Archive
                tabIndex = TabIndexEnum.Contact
            Case "User"

                ' A missing role view model leaves tabArchive False, so the tab is coloured as not
                ' archived.
                If Me.UserViewModel IsNot Nothing Then
                    If Me.UserViewModel.Archive Then
                        tabArchive = Me.UserViewModel.Archive
                    End If
                End If
                tabIndex = TabIndexEnum.User
            Case "Booker"

                If Me.BookerViewModel IsNot Nothing Then
                    If Me.BookerViewModel.Archive Then
                        tabArchive = Me.BookerViewModel.Archive
                    End If
                End If
                tabIndex = TabIndexEnum.Booker
            Case "Debtor"

                If Me.DebtorViewModel IsNot Nothing Then
                    If Me.DebtorViewModel.Archive Then
                        tabArchive = Me.DebtorViewModel.Archive
                    End If
                End If
                tabIndex = TabIndexEnum.Debtor
            Case "Pupil"

                If Me.PupilViewModel IsNot Nothing Then
                    If Me.PupilViewModel.Archive Then
                        tabArchive = Me.PupilViewModel.Archive
                    End If
                End If
                tabIndex = TabIndexEnum.Pupil
            Case "Teacher"

                If Me.TeacherViewModel IsNot Nothing Then
                    If Me.TeacherViewModel.Archive Then
                        tabArchive = Me.TeacherViewModel.Archive
                    End If
                End If
                tabIndex = TabIndexEnum.Teacher
            Case "Repairer"

                If Me.RepairerViewModel IsNot Nothing Then
                    If Me.RepairerViewModel.Archive Then
                        tabArchive = Me.RepairerViewModel.Archive
                    End If
                End If
                tabIndex = TabIndexEnum.Repairer
            Case "School"

                If Me.SchoolViewModel IsNot Nothing Then
                    If Me.SchoolViewModel.Archive Then
                        tabArchive = Me.SchoolViewModel.Archive
                    End If
                End If
                tabIndex = TabIndexEnum.School
            Case "Centre"

                If Me.CentreViewModel IsNot Nothing Then
                    If Me.CentreViewModel.Archive Then
                        tabArchive = Me.CentreViewModel.Archive
                    End If
                End If
                tabIndex = TabIndexEnum.Centre
            Case "Zendevio"

                ' This tab is never treated as archived, so it is always one of the blue shades.
                tabArchive = False
                tabIndex = TabIndexEnum.Zendevio

            Case Else

        End Select

        ' Archive state picks red or blue, and selection then picks the highlight or normal shade.
        If tabArchive Then
            If tabIndex = Me.SelectedTabIndex Then
                Return Core.ViewModels.TortenixCoreEnums.StandardColoursEnum.RedHighlight
            Else
                Return Core.ViewModels.TortenixCoreEnums.StandardColoursEnum.RedNormal
            End If
        Else

            If tabIndex = Me.SelectedTabIndex Then
                Return Core.ViewModels.TortenixCoreEnums.StandardColoursEnum.BlueHighlight
            Else
                Return Core.ViewModels.TortenixCoreEnums.StandardColoursEnum.BlueNormal
            End If
        End If
    End Function

    ''' <summary>
    ''' Calls the base first, then copies the new ViewMode onto every role view model that exists.
    ''' Role view models that are Nothing are skipped and pick up no mode.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()

        MyBase.ViewModeChanged()

        If Me.UserViewModel IsNot Nothing Then
            Me.UserViewModel.ViewMode = Me.ViewMode
        End If

        If Me.BookerViewModel IsNot Nothing Then
            Me.BookerViewModel.ViewMode = Me.ViewMode
        End If

        If Me.DebtorViewModel IsNot Nothing Then
            Me.DebtorViewModel.ViewMode = Me.ViewMode
        End If

        If Me.PupilViewModel IsNot Nothing Then
            Me.PupilViewModel.ViewMode = Me.ViewMode
        End If

        If Me.TeacherViewModel IsNot Nothing Then
            Me.TeacherViewModel.ViewMode = Me.ViewMode
        End If

        If Me.RepairerViewModel IsNot Nothing Then
            Me.RepairerViewModel.ViewMode = Me.ViewMode
        End If

        If Me.SchoolViewModel IsNot Nothing Then
            Me.SchoolViewModel.ViewMode = Me.ViewMode
        End If

        If Me.CentreViewModel IsNot Nothing Then
            Me.CentreViewModel.ViewMode = Me.ViewMode
        End If

        ' Only ViewMode maps to the read-only display; every other mode becomes EditMode. Either
        ' branch overwrites AssociateContactMode, so after any mode change GetTabVisible stops
        ' hiding all tabs.
        If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Me.ContactDisplayMode = ContactDisplayModeEnum.ViewMode

            ' The association collection is set to the same two-way choice, kept in step with
            ' ContactDisplayMode, and only when the collection exists.
            If Me.ContactAssociationViewModelCollection IsNot Nothing Then
                Me.ContactAssociationViewModelCollection.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode
            End If

        Else
            Me.ContactDisplayMode = ContactDisplayModeEnum.EditMode

            If Me.ContactAssociationViewModelCollection IsNot Nothing Then
                Me.ContactAssociationViewModelCollection.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EditMode
            End If

        End If

    End Sub

#End Region

#End Region

End Class
