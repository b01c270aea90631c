' Decides, for a contact record card, which toolbar tools appear, what the delete tooltip says,
' which fields show for individuals versus organisations, how typed values are normalised or
' rejected, and whether a save may go ahead. The selected tab index drives most of this: tab 0 is
' the contact itself, tabs 1 to 8 are role-specific child view models resolved through
' CurrentTabViewModel, and tab 9 hands decisions to ZendevioAccessViewModel. The contact display
' mode and the ContactCategory bit flags decide which "Make" and association tools are offered.
' SetToolBarToolTip and ChangePropertyValue build on the base result, while ShowToolBarTool
' consults the base only on tab 0.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Zendevio.ViewModels

Partial Public Class ContactViewModel
    Inherits RecordCardBaseViewModel(Of ContactModel)

    ''' <summary>
    ''' Returns whether a toolbar item is shown for the current tab. Result starts as False, so on
    ''' tabs other than 0 any key not handled below stays hidden. Nothing can only come back from
    ''' the base call on tab 0, for keys this method leaves untouched.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim Result As Boolean? = False
        Select Case SelectedTabIndex
            Case 0
                ' On the contact tab the base answer is the starting point, and only the keys
                ' listed below override it.
                Result = MyBase.ShowToolBarTool(ToolBarItemKey)
                Select Case ToolBarItemKey
                    Case "DeleteRecord", "SaveRecord", "ViewRecord"
                        ' Associating a contact is a picking mode, so record-level delete, save
                        ' and view are hidden there; in any other mode the base answer stands.
                        If ContactDisplayMode = ContactDisplayModeEnum.AssociateContactMode Then
                            Result = False
                        End If

                    Case "MakeUser"
                        ' Either administrator rights or write permission on this menu item allows
                        ' the "Make" tools; without both, each one is hidden.
                        If MenuManager.UserIsAnAdministrator Or MenuManager.CanWrite(MenuItem) Then
                            ' ContactCategory is a set of bit flags, and a zero result from And
                            ' means the contact does not yet hold the User role. For example, a
                            ' contact already flagged as Debtor still sees MakeUser, but not
                            ' MakeDebtor. Person roles (User, Debtor, Pupil, Teacher, Repairer)
                            ' need Individual to be True.
                            If ContactDisplayMode = ContactDisplayModeEnum.EditMode AndAlso (ContactCategory And TortenixEnums.ContactCategoryEnum.ContactCategoryUser) = 0 AndAlso Individual Then
                                Result = True
                            Else
                                Result = False
                            End If
                        Else
                            Result = False
                        End If
                    Case "MakeDebtor"
                        If MenuManager.UserIsAnAdministrator Or MenuManager.CanWrite(MenuItem) Then
                            If ContactDisplayMode = ContactDisplayModeEnum.EditMode AndAlso (ContactCategory And TortenixEnums.ContactCategoryEnum.ContactCategoryDebtor) = 0 AndAlso Individual Then
                                Result = True
                            Else
                                Result = False
                            End If
                        Else
                            Result = False
                        End If
                    Case "MakePupil"
                        If MenuManager.UserIsAnAdministrator Or MenuManager.CanWrite(MenuItem) Then
                            If ContactDisplayMode = ContactDisplayModeEnum.EditMode AndAlso (ContactCategory And TortenixEnums.ContactCategoryEnum.ContactCategoryPupil) = 0 AndAlso Individual Then
                                Result = True
                            Else
                                Result = False
                            End If
                        Else
                            Result = False
                        End If
                    Case "MakeTeacher"
                        If MenuManager.UserIsAnAdministrator Or MenuManager.CanWrite(MenuItem) Then
                            If ContactDisplayMode = ContactDisplayModeEnum.EditMode AndAlso (ContactCategory And TortenixEnums.ContactCategoryEnum.ContactCategoryTeacher) = 0 AndAlso Individual Then
                                Result = True
                            Else
                                Result = False
                            End If
                        Else
                            Result = False
                        End If
                    Case "MakeRepairer"
                        If MenuManager.UserIsAnAdministrator Or MenuManager.CanWrite(MenuItem) Then
                            If ContactDisplayMode = ContactDisplayModeEnum.EditMode AndAlso (ContactCategory And TortenixEnums.ContactCategoryEnum.ContactCategoryRepairer) = 0 AndAlso Individual Then
                                Result = True
                            Else
                                Result = False
                            End If
                        Else
                            Result = False
                        End If
                    Case "MakeSchool"
                        If MenuManager.UserIsAnAdministrator Or MenuManager.CanWrite(MenuItem) Then
                            ' School and Centre are roles for organisations, so this test is
                            ' inverted and requires Individual to be False.
                            If ContactDisplayMode = ContactDisplayModeEnum.EditMode AndAlso (ContactCategory And TortenixEnums.ContactCategoryEnum.ContactCategorySchool) = 0 AndAlso Not Individual Then
                                Result = True
                            Else
                                Result = False
                            End If
                        Else
                            Result = False
                        End If
                    Case "MakeCentre"
                        If MenuManager.UserIsAnAdministrator Or MenuManager.CanWrite(MenuItem) Then
                            If ContactDisplayMode = ContactDisplayModeEnum.EditMode AndAlso (ContactCategory And TortenixEnums.ContactCategoryEnum.ContactCategoryCentre) = 0 AndAlso Not Individual Then
                                Result = True
                            Else
                                Result = False
                            End If
                        Else
                            Result = False
                        End If
                    Case "AssociateContact"
                        If MenuManager.UserIsAnAdministrator Or MenuManager.CanWrite(MenuItem) Then
                            ' Starting an association needs the same permission, but it ignores
                            ' category and individual status and depends only on being in edit
                            ' mode.
                            If ContactDisplayMode = ContactDisplayModeEnum.EditMode Then
                                Result = True
                            Else
                                Result = False
                            End If
                        Else
                            Result = False
                        End If
                    Case "ReturnToEdit" ' Visible in Contact Select Mode only
                        If ContactDisplayMode = ContactDisplayModeEnum.AssociateContactMode Then
                            Result = True
                        Else
                            Result = False
                        End If
                    Case "AddAssociation"
                        ' Adding an association needs a picked contact. An existing association
                        ' view model whose ContactID is still Guid.Empty means nothing has been
                        ' chosen yet, so the tool stays hidden.
                        If ContactDisplayMode = ContactDisplayModeEnum.AssociateContactMode Then
                            If Me.ContactAssociationViewModel IsNot Nothing Then
                                If Me.ContactAssociationViewModel.ContactID = Guid.Empty Then
                                    Result = False
                                Else
                                    Result = True
                                End If
                            Else
                                Result = False
                            End If
                        Else
                            Result = False
                        End If
                    Case "DeleteAssociation"
                        ' Deleting an association needs a collection, a current row in it, and
                        ' edit mode; a missing collection or no selected row hides the tool.
                        If Me.ContactAssociationViewModelCollection IsNot Nothing AndAlso Me.ContactAssociationViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso ContactDisplayMode = ContactDisplayModeEnum.EditMode Then
                            Result = True
                        Else
                            Result = False
                        End If
                    ' Keys not named above keep whatever the base returned.
                    Case Else

                End Select
            ' On the access tab, the record editing tools are always hidden, and every other key,
            ' ResetPassword included, is decided by the access view model.
            Case 9 'Zendevio Access
                Select Case ToolBarItemKey
                    Case "EditRecord", "AddRecord", "DeleteRecord"
                        Result = False
                    Case "ResetPassword"
                        If Me.ZendevioAccessViewModel IsNot Nothing Then
                            Dim BoolObject As Boolean? = Me.ZendevioAccessViewModel.ShowToolBarTool(ToolBarItemKey)
                            ' A Nothing answer from the child leaves Result at False, so an
                            ' undecided child hides the tool.
                            If BoolObject.HasValue Then
                                Result = BoolObject
                            End If
                        End If
                    Case Else
                        If Me.ZendevioAccessViewModel IsNot Nothing Then
                            Dim BoolObject As Boolean? = Me.ZendevioAccessViewModel.ShowToolBarTool(ToolBarItemKey)
                            If BoolObject.HasValue Then
                                Result = BoolObject
                            End If
                        End If
                End Select
            Case Else
                ' Tabs 1 to 8 resolve to a role view model. Any other index yields Nothing, which
                ' makes both checks below return False.
                Dim ViewModel As IRecordCardBaseViewModel = Me.CurrentTabViewModel
                Select Case ToolBarItemKey
                    Case "RestoreRecord"
                        If MenuManager.UserIsAnAdministrator Or MenuManager.CanWrite(MenuItem) Then
                            If ViewModel IsNot Nothing AndAlso ViewModel.ItemModelBase IsNot Nothing AndAlso Not ViewModel.ItemModelBase.IsAdded Then
                                ' Restore is offered only for a saved record (not IsAdded) that is
                                ' archived, while this card is in view mode. DeleteRecord below
                                ' uses the same tests with Archive negated, so a saved record in
                                ' view mode shows exactly one of the two tools.
                                If ViewModel.Archive AndAlso Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                                    Result = True
                                Else
                                    Result = False
                                End If
                            Else
                                Result = False
                            End If
                        Else
                            Result = False
                        End If

                    Case "DeleteRecord"
                        If MenuManager.UserIsAnAdministrator Or MenuManager.CanWrite(MenuItem) Then
                            If ViewModel IsNot Nothing AndAlso ViewModel.ItemModelBase IsNot Nothing AndAlso Not ViewModel.ItemModelBase.IsAdded Then
                                If Not ViewModel.Archive AndAlso Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                                    Result = True
                                Else
                                    Result = False
                                End If
                            Else
                                Result = False
                            End If
                        Else
                            Result = False
                        End If
                End Select
        End Select

        Return Result
    End Function


    ''' <summary>
    ''' The base tooltip takes priority. Only when the base returns Nothing is a tab-specific delete
    ''' tooltip supplied. The tab numbers follow the same order as CurrentTabViewModel: 0 contact, 1
    ''' user, 2 debtor, 3 school, 4 centre, 5 teacher, 6 booker, 7 pupil, 8 repairer.
    ''' </summary>
    Public Overrides Function SetToolBarToolTip(ToolBarItemKey As String) As String
        Dim Result As String = MyBase.SetToolBarToolTip(ToolBarItemKey)
        If Result Is Nothing Then
            Select Case ToolBarItemKey
                Case "DeleteRecord"
                    ' An index outside 0 to 8, such as the access tab 9, falls through and returns
                    ' Nothing.
                    Select Case SelectedTabIndex
                        Case 0
                            Return Language.GetLanguageString("DeleteContact", "Delete or Archive this Contact")
                        Case 1
                            Return Language.GetLanguageString("DeleteUser", "Delete or Archive this User")
                        Case 2
                            Return Language.GetLanguageString("DeleteDebtor", "Delete or Archive this Debtor")
                        Case 3
                            Return Language.GetLanguageString("DeleteSchool", "Delete or Archive this School")
                        Case 4
                            Return Language.GetLanguageString("DeleteCentre", "Delete or Archive this Centre")
                        Case 5
                            Return Language.GetLanguageString("DeleteTeacher", "Delete or Archive this Teacher")
                        Case 6
                            Return Language.GetLanguageString("DeleteBooker", "Delete or Archive this Booker")
                        Case 7
                            Return Language.GetLanguageString("DeletePupil", "Delete or Archive this Pupil")
                        Case 8
                            Return Language.GetLanguageString("DeleteRepairer", "Delete or Archive this Repairer")
                    End Select
                Case Else

            End Select
        End If
        Return Result
    End Function


    ''' <summary>
    ''' Controls field visibility from the Individual flag. Personal name fields show for
    ''' individuals, while ContactName, WebSiteURL, BusinessType and WorkEmail show for
    ''' organisations. Any property not listed is visible.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "Title", "FirstName", "MiddleName", "LastName", "Persona"
                If Individual Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.True
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.False
                End If

            Case "ContactName"
                If Individual Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.False
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.True
                End If

            Case "WebSiteURL", "BusinessType"
                If Individual Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.False
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.True
                End If

            Case "WorkEmail"
                If Individual Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.False
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.True
                End If


            Case "Individual"
                ' The Individual choice is shown only while editing a newly created record, so
                ' whether a contact is a person or an organisation can only be set on creation.
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.ObjectState = Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.Created Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.True
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.False
                End If

            Case Else
        End Select
        Return TortenixCoreEnums.CheckVisibilityEnum.True
    End Function


    ''' <summary>
    ''' Normalises or validates selected properties before handing the possibly altered Value to the
    ''' base. On a failed validation, an error is shown and False is returned without calling the
    ''' base. Empty strings skip validation and pass through unchanged.
    ''' </summary>
    Public Overrides Function ChangePropertyValue(Of t)(ByRef LocalStore As t, Value As t, Optional PropertyName As String = "") As Boolean
        Select Case PropertyName
            Case "FirstName", "Title", "LastName", "MiddleName", "ContactName", "AddressLine1", "AddressLine2", "Town", "County", "Country" 'Title case
                Dim s As String = Convert.ChangeType(Value, GetType(String))
                ' ToTitleCase uses the current culture. For example, "high street" becomes "High
                ' Street", but a word typed entirely in capitals is left as it is.
                Value = Convert.ChangeType(System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(s), GetType(t))

            Case "PostCode"
                Dim s As String = Convert.ChangeType(Value, GetType(String))
                If s.Length > 0 Then
                    ' The post code is upper-cased both before validation and in the stored value,
                    ' so "ab1 2cd" is checked and saved as "AB1 2CD".
                    If CoreFunctions.ValidPostCode(s.ToUpper) Then
                        Value = Convert.ChangeType(s.ToUpper, GetType(t))
                    Else
                        DisplayErrorMessage("Validate Post Code", "The value must be a valid post code format")
                        Return False
                    End If
                End If

            Case "Email"
                Dim s As String = Convert.ChangeType(Value, GetType(String))
                If s.Length > 0 Then
                    If CoreFunctions.ValidEmail(s) Then
                        ' The email is validated as typed and then stored in lower case.
                        Value = Convert.ChangeType(s.ToLower, GetType(t))
                    Else
                        DisplayErrorMessage("Validate Email", "The value must be a valid email format")
                        Return False
                    End If
                End If

            Case "WebSiteURL"
                Dim s As String = Convert.ChangeType(Value, GetType(String))
                If s.Length > 0 Then
                    If CoreFunctions.ValidURL(s) Then
                        ' The URL is validated as typed and then stored in lower case.
                        Value = Convert.ChangeType(s.ToLower, GetType(t))
                    Else
                        DisplayErrorMessage("Validate Web URL", "The value must be a valid URL format")
                        Return False
                    End If
                End If

            Case "LandLine1", "LandLine2", "Mobile1"
                Dim s As String = Convert.ChangeType(Value, GetType(String))
                If s.Length > 0 Then
                    ' The phone number is validated as typed and then stored through ToLower.
                    If CoreFunctions.ValidTelNumber(s) Then
                        Value = Convert.ChangeType(s.ToLower, GetType(t))
                    Else
                        DisplayErrorMessage("Validate Tel No.", "The value must be a valid phone number format")
                        Return False
                    End If
                End If
            Case Else

        End Select

        ' Unlisted properties, and listed ones that passed their checks, reach the base here.
        Return MyBase.ChangePropertyValue(LocalStore, Value, PropertyName)
    End Function

    ''' <summary>
    ''' Collects reasons to block a save into a ServerReplyContext. The name check and the access
    ''' check run independently, so both errors can be set on one call.
    ''' </summary>
    Protected Overrides Function OKToSave() As ServerReplyContext
        Dim Result As New ServerReplyContext
        ' Individuals need LastName and organisations need ContactName. For example, an individual
        ' with an empty LastName fails even when ContactName is filled.
        If (Me.Individual AndAlso Me.LastName = "") Or (Not Me.Individual And Me.ContactName = "") Then
            Result.SetError("Validate Contact", "A Contact must have a name", "")
        End If
        ' ZendevioAccessViewModel is read without a null check, so it must exist before a save is
        ' attempted. A display mode of 0 or ViewRecord counts as idle, and any other mode means an
        ' access change is still in progress.
        If Me.ZendevioAccessViewModel.Modified OrElse (Me.ZendevioAccessViewModel.TortenixAccessDisplayMode <> ZendevioAccessViewModel.TortenixAccessDisplayModeEnum.ViewRecord AndAlso Me.ZendevioAccessViewModel.TortenixAccessDisplayMode <> 0) Then
            Result.SetError("Validate Contact", "The Zendevio Data for this contact has been changed or you are in the process of changing it.  Please complete this before saving changes to the contact", "")
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Maps the selected tab to the view model that owns that tab's record. Tab 0 is this contact,
    ''' tabs 1 to 8 are its role view models, and any other index, including the access tab 9, gives
    ''' Nothing.
    ''' </summary>
    Private Function CurrentTabViewModel() As IRecordCardBaseViewModel
        Dim Result As IRecordCardBaseViewModel = Nothing
        Select Case SelectedTabIndex
            Case 0
                Result = Me
            Case 1
                Result = Me.UserViewModel
            Case 2
                Result = Me.DebtorViewModel
            Case 3
                Result = Me.SchoolViewModel
            Case 4
                Result = Me.CentreViewModel
            Case 5
                Result = Me.TeacherViewModel
            Case 6
                Result = Me.BookerViewModel
            Case 7
                Result = Me.PupilViewModel
            Case 8
                Result = Me.RepairerViewModel
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Maps the selected tab to the matching contact category flag, following the same tab order as
    ''' CurrentTabViewModel. Tab 0 and any unmapped index give ContactCategoryContact.
    ''' </summary>
    Private Function CurrentTabContactCategory() As TortenixEnums.ContactCategoryEnum
        Dim Result As TortenixEnums.ContactCategoryEnum = TortenixEnums.ContactCategoryEnum.ContactCategoryContact
        Select Case SelectedTabIndex
            Case 1
                Result = TortenixEnums.ContactCategoryEnum.ContactCategoryUser
            Case 2
                Result = TortenixEnums.ContactCategoryEnum.ContactCategoryDebtor
            Case 3
                Result = TortenixEnums.ContactCategoryEnum.ContactCategorySchool
            Case 4
                Result = TortenixEnums.ContactCategoryEnum.ContactCategoryCentre
            Case 5
                Result = TortenixEnums.ContactCategoryEnum.ContactCategoryTeacher
            Case 6
                Result = TortenixEnums.ContactCategoryEnum.ContactCategoryBooker
            Case 7
                Result = TortenixEnums.ContactCategoryEnum.ContactCategoryPupil
            Case 8
                Result = TortenixEnums.ContactCategoryEnum.ContactCategoryRepairer
        End Select
        Return Result
    End Function
End Class
