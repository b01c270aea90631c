' Presents the pupil's linked disability and first contact as flat, bindable properties that a
' record card can show and edit. Disability8_DisabilityLK resolves Disability8 against the
' DisabilityLK list and caches the match, while Contact1ID_ContactLK hands back the contact item
' last assigned to it. Both setters copy the item's ID back into the pupil and set Modified when
' that ID changes. Each value property reads one field through its lookup property with ?. and
' returns a placeholder or False in design mode. Each _Label property asks UserGetLabelDsc for a
' caption before EnsembleViewModel.GetTextString, and each _Visible property asks
' UserCodeCheckVisibility first and only under Standard looks at ViewMode and, for text fields,
' the current value.
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports System.Data.SqlClient
Imports Tortenix.Core

Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of PupilModel)
    Implements IContactTypeViewModel

    ''' <summary>
    ''' Resolves Disability8 to an item of DisabilityLK and keeps it in m_Disability8_DisabilityLK.
    ''' Every Disability8_ value property below reads through this getter, and so do the view-mode
    ''' visibility tests, so its result decides what all of them show.
    ''' </summary>
    Public Property Disability8_DisabilityLK As LKDisabilityViewModel
        Get
            ' With no disability ID, or while DisabilityLK is Nothing, there is nothing to
            ' match against, so the caller gets Nothing.
            If Disability8.HasValue Then
                If DisabilityLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached item is reused while its ID still matches Disability8. A new
                    ' search of DisabilityLK runs only before the first match or after
                    ' Disability8 changes.
                    If m_Disability8_DisabilityLK Is Nothing OrElse m_Disability8_DisabilityLK.ID <> Disability8 Then
                        ' The cache is cleared before the scan so that an ID with no match in
                        ' DisabilityLK yields Nothing instead of the old item. Example: the cache
                        ' holds ID 3, Disability8 becomes 5 and no item has ID 5, so the getter
                        ' returns Nothing. With the cache now empty, the next read scans again.
                        m_Disability8_DisabilityLK = Nothing
                        ' A miss costs one pass over DisabilityLK. While Disability8 has no
                        ' matching item, every read repeats that pass.
                        For Each Item As LKDisabilityViewModel In DisabilityLK
                            If Item.ID = Disability8 Then
                                m_Disability8_DisabilityLK = Item
                                ' Exit For keeps the first item whose ID matches, so if
                                ' DisabilityLK holds two items with the same ID, the earlier one
                                ' is used.
                                Exit For
                            End If
                        Next
                    End If
                    Return m_Disability8_DisabilityLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKDisabilityViewModel)
            ' The assigned item is cached before any check, so the next read returns it without a
            ' scan as long as its ID equals Disability8.
            m_Disability8_DisabilityLK = value
            ' Disability8 <> ID gives Nothing while Disability8 is empty, and an If treats
            ' Nothing as not true. The HasValue test is what lets the first assignment copy
            ' the ID. Modified is raised only when the stored ID actually changes, so
            ' assigning the same item again doesn't mark the record. Assigning Nothing clears
            ' the cached item but leaves Disability8 and Modified as they were.
            If m_Disability8_DisabilityLK IsNot Nothing AndAlso (Disability8 <> m_Disability8_DisabilityLK.ID OrElse Not Disability8.HasValue) Then
                ' Example: Disability8 is 3 and an item with ID 7 is assigned, so Disability8
                ' becomes 7 and Modified is set. Assigning that item again compares 7 with 7 and
                ' changes nothing. Disability8 is written before Modified is raised.
                Disability8 = m_Disability8_DisabilityLK.ID
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads DisplayName from the resolved lookup item, so it follows the same cache and match
    ''' rules as Disability8_DisabilityLK.
    ''' </summary>
    Public ReadOnly Property Disability8_DisplayName As String
        Get
            ' In design mode there is no data to look up, so a fixed placeholder is returned
            ' instead of resolving the lookup.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' ?. gives Nothing when no disability is linked or the lookup list is Nothing.
                Return Disability8_DisabilityLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this read-only value to DisabilityDsc in tblDisability with a
    ''' 30-character limit.
    ''' </summary>
    <VSEditor("tblDisability", "DisabilityDsc", MaxLength:=30)>
    Public ReadOnly Property Disability8_DisabilityDsc As String
        Get
            ' Uses the same design-mode placeholder pattern as Disability8_DisplayName, with text
            ' that names the bound column.
            If Bootstrapper.isDesignMode Then
                Return "(DisabilityDsc Value)"
            Else
                ' Nothing here means either no Disability8 or no matching item.
                ' Disability8_DisabilityDsc_Visible treats both like an empty description.
                Return Disability8_DisabilityLK?.DisabilityDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Disability8_DisabilityDsc_Label As String
        Get
            ' When UserGetLabelDsc returns True, whatever LabelDsc holds after the call is
            ' returned unchanged, and this empty start value is what comes back if nothing
            ' replaced it.
            Dim LabelDsc As String = ""
            ' A caption stored under the property name takes precedence. Otherwise the text
            ' for the column key is used, with "Disability" as the fallback.
            If Not UserGetLabelDsc("Disability8_DisabilityDsc", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("DisabilityDsc", "Disability")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility is worked out again on every read, from the user code result, ViewMode and the
    ''' current description.
    ''' </summary>
    Public ReadOnly Property Disability8_DisabilityDsc_Visible As Boolean
        Get
            ' The value from UserCodeCheckVisibility decides first. Hidden and Visible force
            ' the result, Standard applies the default rule, and any other value hides the
            ' field.
            Select Case UserCodeCheckVisibility("Disability8_DisabilityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode an empty description hides the row. VB string = treats
                        ' Nothing as equal to "", so a pupil with no linked disability also
                        ' hides it.
                        If Disability8_DisabilityDsc = "" Then Return False
                        Return True
                    End If
                    ' Outside view mode, Standard shows the field even when the description is
                    ' empty or no disability is linked.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This boolean column carries no MaxLength in its VSEditor attribute, unlike the text columns.
    ''' </summary>
    <VSEditor("tblDisability", "RequiresAdditionalNotes")>
    Public ReadOnly Property Disability8_RequiresAdditionalNotes As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                ' Because the property is Boolean, design mode returns False instead of a text
                ' placeholder.
                Return False
            Else
                ' If(..., False) turns the Nothing from a missing lookup into False, so a
                ' pupil with no linked disability reads as not requiring additional notes.
                Return If(Disability8_DisabilityLK?.RequiresAdditionalNotes, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same caption order as Disability8_DisabilityDsc_Label, with the property name
    ''' tried first and then the RequiresAdditionalNotes key, and "Requires Additional Notes" as the
    ''' last fallback.
    ''' </summary>
    Public ReadOnly Property Disability8_RequiresAdditionalNotes_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Disability8_RequiresAdditionalNotes", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("RequiresAdditionalNotes", "Requires Additional Notes")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Only Hidden and Case Else can hide this field. A pupil with no linked disability reads False
    ''' here but is still shown under Standard.
    ''' </summary>
    Public ReadOnly Property Disability8_RequiresAdditionalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability8_RequiresAdditionalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' Under Standard this boolean field shows in view mode and edit mode
                    ' alike, unlike the text fields, which hide when empty in view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive is read from the linked tblDisability item, so it reflects that disability record
    ''' rather than a pupil column.
    ''' </summary>
    <VSEditor("tblDisability", "Archive")>
    Public ReadOnly Property Disability8_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing lookup reads as not archived rather than Nothing.
                Return If(Disability8_DisabilityLK?.Archive, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The text key and the fallback caption are both "Archive" when no caption is stored under
    ''' Disability8_Archive.
    ''' </summary>
    Public ReadOnly Property Disability8_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Disability8_Archive", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Like the other boolean fields, Archive is never hidden under Standard for lack of a value.
    ''' </summary>
    Public ReadOnly Property Disability8_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Disability8_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the disability lookup, the contact item comes only from assignment to this property.
    ''' Contact1ID by itself does not produce an item here.
    ''' </summary>
    Public Property Contact1ID_ContactLK As LKContactViewModel
        Get
            ' Unlike Disability8_DisabilityLK, this getter does not search a list. It returns
            ' the item last stored in the field, or Nothing if none was stored.
            If Contact1ID.HasValue Then
                If m_Contact1ID_ContactLK Is Nothing OrElse m_Contact1ID_ContactLK.ID <> Contact1ID Then
                    Task.Run(Async Function()
                             End Function)
                End If
            End If
            ' Example: Contact1ID is 9 and the stored item has ID 4, so the getter still returns
            ' item 4. Every Contact1ID_ value below then shows that item's data.
            Return m_Contact1ID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' The item is stored before the ID comparison, so a later read returns it directly.
            m_Contact1ID_ContactLK = value
            ' The same rule applies as for Disability8_DisabilityLK. Contact1ID <> ID gives
            ' Nothing while Contact1ID is empty, so the HasValue test covers the first
            ' assignment. Modified is raised only on a real ID change, and assigning Nothing
            ' only clears the cached item.
            If m_Contact1ID_ContactLK IsNot Nothing AndAlso (Contact1ID <> m_Contact1ID_ContactLK.ID OrElse Not Contact1ID.HasValue) Then
                ' Example: Contact1ID is empty and an item with ID 12 is assigned. Not HasValue is
                ' True, so Contact1ID becomes 12 and Modified is set. A second assignment of the
                ' same item changes nothing.
                Contact1ID = m_Contact1ID_ContactLK.ID
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows the stored contact item's DisplayName, or the fixed placeholder in design mode.
    ''' </summary>
    Public ReadOnly Property Contact1ID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' This is Nothing until a contact item has been stored through
                ' Contact1ID_ContactLK.
                Return Contact1ID_ContactLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The contact name is bound to tblContact.ContactName, with a 100-character limit in the
    ''' editor attribute.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_ContactName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            Else
                ' This is Nothing when no contact item is stored, and the view-mode visibility
                ' test counts that as empty.
                Return Contact1ID_ContactLK?.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactName_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A caption stored under the property name wins. The text lookup uses the bare
            ' column key, so the same key serves every table with a ContactName column.
            If Not UserGetLabelDsc("Contact1ID_ContactName", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_ContactName_Visible As Boolean
        Get
            ' The key passed to UserCodeCheckVisibility is the property name, which is also the
            ' key used to look up its stored caption.
            Select Case UserCodeCheckVisibility("Contact1ID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This uses the same view-mode rule as the disability description:
                        ' Nothing or "" hides the contact name.
                        If Contact1ID_ContactName = "" Then Return False
                        Return True
                    End If
                    ' In any mode other than View, the contact name is shown even when no contact
                    ' item is stored.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Individual is a flag on the stored contact item, so no MaxLength applies.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Contact1ID_Individual As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' If(..., False) maps a missing contact to False rather than Nothing.
                Return If(Contact1ID_ContactLK?.Individual, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Individual_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The text key and the fallback caption are both "Individual" when no caption is
            ' stored under Contact1ID_Individual.
            If Not UserGetLabelDsc("Contact1ID_Individual", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Individual", "Individual")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' Individual is a boolean, so under Standard it shows in every mode. A
                    ' missing contact still reads as False.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' At 10 characters, Title has the shortest text limit of the columns in this class.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Contact1ID_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            Else
                ' Returns Nothing when no contact is stored, and the view-mode check in
                ' Contact1ID_Title_Visible hides that.
                Return Contact1ID_ContactLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Title_Label As String
        Get
            Dim LabelDsc As String = ""
            ' Falls back to the text for the Title key, and then to "Title" itself.
            If Not UserGetLabelDsc("Contact1ID_Title", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Title", "Title")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' In view mode, a contact without a title hides this row, while in edit mode
                    ' the row always shows.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Contact1ID_Title = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first name is bound to tblContact.FirstName, with a 30-character limit.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                ' Reads the stored contact item, so after a reassignment this changes on the next
                ' read without any lookup.
                Return Contact1ID_ContactLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The caption key is FirstName, with "First Name" as the fallback text.
            If Not UserGetLabelDsc("Contact1ID_FirstName", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' Example: in view mode a contact with FirstName "" or Nothing hides this row,
                    ' and one with "Ann" shows it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Contact1ID_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The middle name is bound to tblContact.MiddleName, with the same 30-character limit as the
    ''' first and last names.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_MiddleName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(MiddleName Value)"
            Else
                Return Contact1ID_ContactLK?.MiddleName
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_MiddleName_Label As String
        Get
            Dim LabelDsc As String = ""
            ' Tries the caption stored under Contact1ID_MiddleName first, then the MiddleName
            ' text, then "Middle Name".
            If Not UserGetLabelDsc("Contact1ID_MiddleName", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Middle names are often blank, so in view mode this row is hidden
                        ' whenever the stored contact has none.
                        If Contact1ID_MiddleName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The last name is bound to tblContact.LastName, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                Return Contact1ID_ContactLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The caption key is LastName, with "Last Name" as the fallback text.
            If Not UserGetLabelDsc("Contact1ID_LastName", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Each name part has its own test, so in view mode a contact with only a
                        ' last name shows this row and hides the first and middle name rows.
                        If Contact1ID_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' KnownAs allows 100 characters, more than the separate name parts.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_KnownAs As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(KnownAs Value)"
            Else
                Return Contact1ID_ContactLK?.KnownAs
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_KnownAs_Label As String
        Get
            Dim LabelDsc As String = ""
            ' Tries the caption stored under Contact1ID_KnownAs first, then the KnownAs text, then
            ' "Known As".
            If Not UserGetLabelDsc("Contact1ID_KnownAs", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("KnownAs", "Known As")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty KnownAs hides this row in view mode even when the other name
                        ' fields are filled.
                        If Contact1ID_KnownAs = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The personal email is bound to tblContact.Email, limited to 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                Return Contact1ID_ContactLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Email_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The text key and the fallback caption are both "Email" when no caption is stored
            ' under Contact1ID_Email.
            If Not UserGetLabelDsc("Contact1ID_Email", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Email", "Email")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Email and WorkEmail are tested separately, so in view mode one row may
                        ' show while the other is hidden.
                        If Contact1ID_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The work email is a separate column from Email, with the same 100-character limit.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Return Contact1ID_ContactLK?.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_WorkEmail_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The caption key is WorkEmail, with "Work Email" as the fallback text.
            If Not UserGetLabelDsc("Contact1ID_WorkEmail", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: in view mode a contact with Email set and WorkEmail empty shows
                        ' only the Email row.
                        If Contact1ID_WorkEmail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WebSiteURL allows 256 characters, the longest limit among the columns in this class.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Contact1ID_WebSiteURL As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                Return Contact1ID_ContactLK?.WebSiteURL
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_WebSiteURL_Label As String
        Get
            Dim LabelDsc As String = ""
            ' Tries the caption stored under Contact1ID_WebSiteURL first, then the WebSiteURL
            ' text, then "Web Site URL".
            If Not UserGetLabelDsc("Contact1ID_WebSiteURL", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing address hides this row in view mode. The value is
                        ' not otherwise checked here.
                        If Contact1ID_WebSiteURL = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first land line number is stored as text, limited to 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_LandLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return Contact1ID_ContactLK?.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LandLine1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1ID_LandLine1", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: in view mode a contact with only LandLine2 filled hides this
                        ' row and shows the LandLine2 row.
                        If Contact1ID_LandLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second land line is independent of the first, with the same 20-character limit.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_LandLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine2 Value)"
            Else
                Return Contact1ID_ContactLK?.LandLine2
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LandLine2_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1ID_LandLine2", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same rule applies as for LandLine1: the row is hidden in view mode
                        ' when empty and shown in any other mode.
                        If Contact1ID_LandLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first mobile number is stored as text, limited to 20 characters like the land lines.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return Contact1ID_ContactLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Mobile1_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The caption key is Mobile1, with "Mobile 1" as the fallback text.
            If Not UserGetLabelDsc("Contact1ID_Mobile1", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode this row is hidden unless the stored contact has a Mobile1
                        ' value.
                        If Contact1ID_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second mobile number is a separate column with the same 20-character limit.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_Mobile2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile2 Value)"
            Else
                Return Contact1ID_ContactLK?.Mobile2
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Mobile2_Label As String
        Get
            Dim LabelDsc As String = ""
            ' Tries the caption stored under Contact1ID_Mobile2 first, then the Mobile2 text, then
            ' "Mobile 2".
            If Not UserGetLabelDsc("Contact1ID_Mobile2", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Contact1ID_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Mobile2 is tested on its own, so an empty Mobile2 hides this row even
                        ' when Mobile1 is filled.
                        If Contact1ID_Mobile2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first address line is bound to tblContact.AddressLine1, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                ' Like the other contact fields, this returns Nothing when no contact item has
                ' been assigned.
                Return Contact1ID_ContactLK?.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Contact1ID_AddressLine1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Contact1ID_AddressLine1", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Return LabelDsc
        End Get
    End Property
End Class
