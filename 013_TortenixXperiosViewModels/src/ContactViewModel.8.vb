' Adds contact-specific behaviour to the view model by overriding base hooks: per-property
' visibility rules, normalisation and validation of incoming values before they are stored, setup
' of the non-working-time collection after a load, and the toolbar layout. Most visibility rules
' depend on the Individual flag, which switches between person fields and organisation fields. For
' that reason PropertyModified refreshes the toolbar when Individual or LastName changes. The
' contact toolbar is built only for a complex view model: base items come first, then conversion
' and association buttons, then items merged from the access, communication and activity journal
' parts.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

#Region "Can Enable"
    ''' <summary>
    ''' Maps a property name to a visibility. For example, with Individual True, FirstName is
    ''' Visible and ContactName is Disabled; with Individual False the two swap.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As CheckVisibilityEnum
        Select Case PropertyName
            Case NameOf(ContactName)
                Return If(Individual, CheckVisibilityEnum.Disabled, CheckVisibilityEnum.Visible)
            ' "Persona" is a literal rather than a NameOf, so renaming a property will not update
            ' this case.
            Case NameOf(FirstName), NameOf(Title), NameOf(LastName), NameOf(MiddleName), "Persona"
                Return If(Individual, CheckVisibilityEnum.Visible, CheckVisibilityEnum.Disabled)
            Case NameOf(WebSiteURL), NameOf(BusinessType), NameOf(FinanceEmail)
                Return If(Individual, CheckVisibilityEnum.Disabled, CheckVisibilityEnum.Visible)
            Case NameOf(WorkEmail)
                ' WorkEmail is visible only for an individual that also has a UserViewModel or
                ' TeacherViewModel attached; for an organisation it is always disabled.
                Return If(Individual, If(UserViewModel IsNot Nothing OrElse TeacherViewModel IsNot Nothing, CheckVisibilityEnum.Visible, CheckVisibilityEnum.Disabled), CheckVisibilityEnum.Disabled)
            Case NameOf(Individual)
                ' Individual can be toggled only when all three conditions hold: the view is in
                ' edit mode, the object is in Changed state, and ContactCategory is 0.
                Return If(ViewMode = ViewModeEnum.EditMode AndAlso ObjectState = DataEnums.ObjectStateEnum.Changed AndAlso ContactCategory = 0, CheckVisibilityEnum.Visible, CheckVisibilityEnum.Disabled)
            Case NameOf(CountryCode)
                ' Country and consent fields are not tied to the contact itself; each is shown or
                ' disabled by its own flag in the current configuration.
                Return If(XperiosViewModel.CurrentConfiguration.UseCountry, CheckVisibilityEnum.Visible, CheckVisibilityEnum.Disabled)
            Case NameOf(ConsentToEmailGiven)
                Return If(XperiosViewModel.CurrentConfiguration.RequestConsentToEmailGiven, CheckVisibilityEnum.Visible, CheckVisibilityEnum.Disabled)
            Case NameOf(ConsentToSMSGiven)
                Return If(XperiosViewModel.CurrentConfiguration.RequestConsentToSMSGiven, CheckVisibilityEnum.Visible, CheckVisibilityEnum.Disabled)
            Case NameOf(ConsentToMailGiven)
                Return If(XperiosViewModel.CurrentConfiguration.RequestConsentToMailGiven, CheckVisibilityEnum.Visible, CheckVisibilityEnum.Disabled)
            Case NameOf(ConsentToPhoneGiven)
                Return If(XperiosViewModel.CurrentConfiguration.RequestConsentToPhoneGiven, CheckVisibilityEnum.Visible, CheckVisibilityEnum.Disabled)
            Case NameOf(ConsentToShareToPartners)
                Return If(XperiosViewModel.CurrentConfiguration.RequestConsentToShareToPartners, CheckVisibilityEnum.Visible, CheckVisibilityEnum.Disabled)
        End Select
        ' Any property name not listed above falls through to Notspecified.
        Return CheckVisibilityEnum.Notspecified
    End Function
#End Region

#Region "Validation"

    ''' <summary>
    ''' Rewrites or rejects Value according to which property is being set, then hands it to the
    ''' base store. Each handled case round-trips Value through String with Convert.ChangeType, so t
    ''' must convert to and from String.
    ''' </summary>
    Public Overrides Function ChangePropertyValue(Of t)(ByRef LocalStore As t, Value As t, <CallerMemberName> Optional PropertyName As String = "") As Boolean

        Select Case PropertyName

            Case NameOf(FirstName), NameOf(Title), NameOf(LastName), NameOf(MiddleName), NameOf(ContactName),
                NameOf(AddressLine1), NameOf(AddressLine2), NameOf(Town), NameOf(County), "Country"
                ' Name and address fields, including the literal "Country", are passed through
                ' ProperCaseName before being stored.
                Value = CType(Convert.ChangeType(CoreFunctions.ProperCaseName(CStr(Convert.ChangeType(Value, GetType(String)))), GetType(t)), t)

            Case NameOf(PostCode)
                Dim line As String = CStr(Convert.ChangeType(Value, GetType(String)))
                ' An empty postcode is passed on unchanged; otherwise it is uppercased, so "ab1
                ' 2cd" becomes "AB1 2CD".
                If line.Length > 0 Then
                    Value = CType(Convert.ChangeType(line.ToUpper, GetType(t)), t)
                End If

            Case NameOf(Email), NameOf(FinanceEmail)
                Dim line As String = CStr(Convert.ChangeType(Value, GetType(String)))
                If line.Length > 0 Then
                    If Not CoreFunctions.ValidEmail(line) Then
                        DisplayErrorMessage($"ValidateAsync Email", $"The value must be a valid email format", True)
                        Return False
                    Else
                        Value = CType(Convert.ChangeType(line.ToLower, GetType(t)), t)
                    End If
                End If

            Case NameOf(WebSiteURL)
                Dim line As String = CStr(Convert.ChangeType(Value, GetType(String)))
                If line.Length > 0 Then
                    ' A URL that fails ValidURL is rejected in the same way as an email: error
                    ' shown, False returned, old value kept. A valid URL is lowercased before
                    ' storing.
                    If Not CoreFunctions.ValidURL(line) Then
                        DisplayErrorMessage($"ValidateAsync Web URL", $"The value must be a valid URL format", True)
                        Return False
                    Else
                        Value = CType(Convert.ChangeType(line.ToLower, GetType(t)), t)
                    End If
                End If

            Case NameOf(LandLine1), NameOf(LandLine2), NameOf(Mobile1)
                Dim line As String = CStr(Convert.ChangeType(Value, GetType(String)))
                If line.Length > 0 Then
                    ' Phone numbers follow the same reject-or-store pattern. The ToLower call
                    ' changes only letters, so a purely numeric number is stored as entered.
                    If Not CoreFunctions.ValidTelNumber(line) Then
                        DisplayErrorMessage($"ValidateAsync Tel No.", $"The value must be a valid phone number format", True)
                        Return False
                    Else
                        Value = CType(Convert.ChangeType(line.ToLower, GetType(t)), t)
                    End If
                End If

        End Select

        ' Both handled and unhandled names reach the base with the possibly rewritten Value; only
        ' a failed validation skips this call.
        Return MyBase.ChangePropertyValue(LocalStore, Value, PropertyName)
    End Function

#End Region

#Region "Load"

    ''' <summary>
    ''' The collection's type and ContactID are set before the base continues. This ensures the
    ''' non-working-time entries are scoped to this contact for whatever the base load does next.
    ''' </summary>
    Public Overrides Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        'Set the NonWorkingHours context
        Me.NonWorkingTimeViewModelCollection.NonWorkingTimeType = NonWorkingTimeViewModelCollection.NonWorkingTimeTypeEnum.Contact
        ' The collection's ContactID is set from this contact's ContactID.
        Me.NonWorkingTimeViewModelCollection.ContactID = Me.ContactID
        Return MyBase.AfterGetItemAsync()
    End Function

#End Region

#Region "Toolbar"

    ''' <summary>
    ''' A change to Individual or LastName refreshes the toolbar inline, so each item's visible
    ''' action is re-evaluated against the new value. The base notification always runs afterwards
    ''' with the same arguments.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case NameOf(Individual)
                ToolbarCoordinator.RefreshToolbarInline()
            Case NameOf(LastName)
                ToolbarCoordinator.RefreshToolbarInline()
        End Select
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub

    ''' <summary>
    ''' Define a menu toolbar, returning a list of toolbaritems. Child classes override this 
    ''' to add additional elements to the toolbar
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        'Should only display the conversions and the associations if we are in a complex environment
        If ComplexViewModel Then

            ' The base call populates the shared ToolBarItems list, and its return value is
            ' ignored. The items below are appended after the base items, in this order.
            MyBase.DefineMenuToolBar()

            'Displays the Contact Context
            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "Sep1",
                    .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator
                })

            ' Each conversion button's visibility is computed lazily: the lambda calls
            ' ShowToolBarTool with the item's own key each time the toolbar is evaluated, not when
            ' it is defined.
            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "MakeUser",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("MakeUser", "Make this contact a User"),
                    .ButtonPath = "User",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("MakeUser")
                })

            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "MakeTeacher",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("MakeTeacher", "Make this contact a Teacher"),
                    .ButtonPath = "Teacher",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("MakeTeacher")
                })

            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "MakeDebtor",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("MakeDebtor", "Make this contact a Debtor"),
                    .ButtonPath = "Debtor",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("MakeDebtor")
                })

            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "MakePupil",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("MakePupil", "Make this contact a Pupil"),
                    .ButtonPath = "Pupil",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("MakePupil")
                })

            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "MakeRepairer",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("MakeRepairer", "Make this contact a Repairer"),
                    .ButtonPath = "Repairer",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("MakeRepairer")
                })

            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "MakeSchool",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("MakeSchool", "Make this contact a School"),
                    .ButtonPath = "School",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("MakeSchool")
                })

            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "MakeCentre",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("MakeCentre", "Make this contact a Centre"),
                    .ButtonPath = "Centre",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("MakeCentre")
                })

            ' SplitPupil and SwapDebtor belong to the same conversion group, placed before the
            ' separator that starts the association buttons.
            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "SplitPupil",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("SplitPupil", "Split Pupil and Debtor"),
                    .ButtonPath = "Split",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("SplitPupil")
                })

            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "SwapDebtor",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("SwapDebtor", "Swap the Debtor with Contact 1"),
                    .ButtonPath = "SwapDebtor",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("SwapDebtor")
                })

            ' This separator uses the key "Sep", distinct from "Sep1" above, so the two keys do
            ' not repeat in the list.
            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "Sep",
                    .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator
                })

            'Displays Repair Association
            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "AssociateContact",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("AssociateContact", "Associate Contact to an Organisation"),
                    .ButtonPath = "AssociateFind",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("AssociateContact")
                })

            ' ReturnToEdit, AddAssociation and DeleteAssociation sit alongside AssociateContact.
            ' Their visibility is likewise left to ShowToolBarTool rather than fixed here.
            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "ReturnToEdit",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("ReturnToEdit", "Return to Edit Mode"),
                    .ButtonPath = "ExitWindow",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("ReturnToEdit")
                })

            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "AddAssociation",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddAssociation", "Add Association"),
                    .ButtonPath = "AcceptContact",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddAssociation")
                })

            ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "DeleteAssociation",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeleteAssociation", "Delete Association"),
                    .ButtonPath = "AssociateDelete",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteAssociation")
                })

            ' Items from other parts are merged into the same list in a fixed order: access items
            ' first, then the communication tools added by DefineCommunicationTools, then the
            ' activity journal items.
            XperiosViewModel.MergeToolbars(ToolBarItems, ZendevioAccessViewModel.DefineMenuToolBar)

            DefineCommunicationTools()

            XperiosViewModel.MergeToolbars(ToolBarItems, Contact_ActivityJournalViewModelCollection.DefineMenuToolBar)

        End If

        ' The same shared list is returned in every case. Outside a complex view model, neither
        ' the base nor any contact items are added here.
        Return ToolBarItems

    End Function

#End Region

End Class
