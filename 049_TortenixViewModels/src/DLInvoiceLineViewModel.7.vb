' Exposes, for one invoice line, read-only values pulled from related lookup records: the discount
' code's Archive flag, the ledger code, and the user stored in CreatedBy. Two resolver properties,
' LedgerCode_LedgerCodeLK and CreatedBy_UserLK, turn the line's stored ID into a lookup view model
' and cache the match. The lookup is taken from the parent record card, the parent collection's
' shared list, or the item's own list. Setting a resolver writes the ID back and flags the record
' as modified. Each projected value has a _Label property (a user label, else a text lookup with
' an English default) and a _Visible property driven by UserCodeCheckVisibility and ViewMode. In
' design mode the value properties return marker text or defaults and never touch the lookups.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Linq
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models
Imports Zendevio.DataProxy

Partial Public Class DLInvoiceLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Synchronisation Properties"

    ''' <summary>
    ''' Reads the discount code record's Archive flag through DiscountCodeID_DiscountCodeLK. The
    ''' property is Boolean, so Return Nothing in design mode or for a missing record yields False.
    ''' Callers therefore cannot tell an unresolved discount code from one that is not archived.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Archive")> _
    Public ReadOnly Property DiscountCodeID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            Dim lk = Me.DiscountCodeID_DiscountCodeLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.Archive
        End Get
    End Property
    ''' <summary>
    ''' A label supplied by UserGetLabelDsc wins. Only when that call returns False is the text
    ''' fetched from EnsembleViewModel.GetTextString, with the key "Archive" and "Archive" as the
    ''' default text. The same key is used by the ledger code and user Archive labels further down.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(DiscountCodeID_Archive), lbl) Then
                lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' A user-code result of Visible or Collapsed overrides the view mode. Under Use, both the Edit
    ''' branch and the other modes return True, so the flag always shows.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(DiscountCodeID_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached only for a CheckVisibility value other than Visible, Collapsed or Use, which
            ' hides the field.
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Resolves the ledger code lookup record for this line's LedgerCode. Sources are tried in this
    ''' order: the parent record card when its runtime type is exactly LedgerCodeViewModel (the
    ''' GetType Is test does not match subclasses), then the parent collection's LedgerCodeLK list,
    ''' then the item's own LedgerCodeLK list when it has no parent collection.
    ''' </summary>
    Public Property LedgerCode_LedgerCodeLK() As LKLedgerCodeViewModel
        Get
            'If this LK is inited from parent record, return it from there, otherwise look after it inside the collection
            If Not Me.ParentCollection Is Nothing AndAlso Not Me.ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(LedgerCodeViewModel) Then
                ' This branch bypasses the cache and the ID comparison. The card's own lookup view
                ' model is returned whatever LedgerCode currently holds.
                Return DirectCast(Me.ParentCollection.ParentRecordCardViewModel, LedgerCodeViewModel).LKLedgerCodeViewModel
            ElseIf Not Me.ParentCollection Is Nothing AndAlso Me.ParentCollection.LedgerCodeLK Is Nothing Then
                ' The item is in a collection that has no ledger code list, so there is nothing to
                ' search. Returning here also keeps the For Each below from running over Nothing.
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.LedgerCodeLK Is Nothing Then
                ' A detached item without its own list gets the same empty result.
                Return Nothing
            Else
                ' The cache is reused only while its ID still equals LedgerCode. Example: the
                ' cache holds the entry with ID 5 and LedgerCode has since become 7. The cache is
                ' cleared and the list is scanned until the entry with ID 7 is found. If nothing
                ' matches, the cache stays Nothing and every later read scans the list again.
                If m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> LedgerCode Then
                    m_LedgerCode_LedgerCodeLK = Nothing
                    If Not Me.ParentCollection Is Nothing Then
                        ' Linear scan of the collection's shared list. The first entry with a
                        ' matching ID is taken, so duplicate IDs resolve to the earliest one.
                        For Each i As LKLedgerCodeViewModel In Me.ParentCollection.LedgerCodeLK
                            If i.ID = Me.LedgerCode Then
                                m_LedgerCode_LedgerCodeLK = i
                                Exit For
                            End If
                        Next
                    Else
                        ' The same scan over the item's own list, used only when the item belongs
                        ' to no collection.
                        For Each i As LKLedgerCodeViewModel In Me.LedgerCodeLK
                            If i.ID = Me.LedgerCode Then
                                m_LedgerCode_LedgerCodeLK = i
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' Returns the cached record, or Nothing when no entry matches LedgerCode.
                Return m_LedgerCode_LedgerCodeLK
            End If
        End Get
        Set(ByVal value As LKLedgerCodeViewModel)
            ' The cache is overwritten even when value is Nothing. LedgerCode is left as it was,
            ' so the next read re-resolves from the existing code.
            m_LedgerCode_LedgerCodeLK = value
            ' LedgerCode and the modified flag change only when a record is given and its ID
            ' differs from the current code. Assigning the record that is already selected marks
            ' nothing dirty.
            If Not m_LedgerCode_LedgerCodeLK Is Nothing AndAlso LedgerCode <> m_LedgerCode_LedgerCodeLK.ID Then
                LedgerCode = m_LedgerCode_LedgerCodeLK.ID
                ' An attached item records the change on its parent collection instead of on
                ' itself. ParentCollection is dereferenced here, so Attached must imply that a
                ' collection is set.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' In design mode this returns fixed marker text so a designer can render without lookups.
    ''' Otherwise it returns the resolved record's DisplayName, or Nothing when LedgerCode matches
    ''' no record.
    ''' </summary>
    Public ReadOnly Property LedgerCode_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            Dim lk = Me.LedgerCode_LedgerCodeLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute binds this property to tblLedgerCode's LedgerCodeDsc with MaxLength
    ''' 50. Each read goes through LedgerCode_LedgerCodeLK, which rescans the list whenever its
    ''' cache is stale or empty.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)> _
    Public ReadOnly Property LedgerCode_LedgerCodeDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LedgerCodeDsc Value)"
            End If
            Dim lk = Me.LedgerCode_LedgerCodeLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.LedgerCodeDsc
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim lbl As String = ""
            ' Falls back to the "LedgerCodeDsc" text entry, defaulting to "Ledger Code", only when
            ' no user label is defined.
            If Not UserGetLabelDsc(NameOf(LedgerCode_LedgerCodeDsc), lbl) Then
                lbl = EnsembleViewModel.GetTextString("LedgerCodeDsc", "Ledger Code")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(LedgerCode_LedgerCodeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode a blank description hides the field. Visual Basic
                            ' string comparison treats Nothing as equal to "", so a line whose
                            ' ledger code does not resolve is hidden too. Outside Edit mode the
                            ' field shows even when empty.
                            Return LedgerCode_LedgerCodeDsc <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Returns the resolved ledger record's reference, with its own design-mode marker text, or
    ''' Nothing when no record matches.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)> _
    Public ReadOnly Property LedgerCode_LedgerCodeRef() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LedgerCodeRef Value)"
            End If
            Dim lk = Me.LedgerCode_LedgerCodeLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.LedgerCodeRef
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(LedgerCode_LedgerCodeRef), lbl) Then
                ' User label first, otherwise the "LedgerCodeRef" text entry with "Ledger Code
                ' Ref" as the default.
                lbl = EnsembleViewModel.GetTextString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(LedgerCode_LedgerCodeRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Same rule as the description: in Edit mode, a reference that is
                            ' Nothing or "" hides the field.
                            Return LedgerCode_LedgerCodeRef <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Boolean result: design mode and an unresolved ledger code both come back as False.
    ''' </summary>
    <VSEditor("tblLedgerCode", "Archive")> _
    Public ReadOnly Property LedgerCode_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            Dim lk = Me.LedgerCode_LedgerCodeLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.Archive
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(LedgerCode_Archive), lbl) Then
                ' Shares the "Archive" text key with the discount code and user Archive labels.
                lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(LedgerCode_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Under Use the ledger Archive flag shows in every view mode. A
                            ' Boolean has no blank state to hide on.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Follows the same steps as LedgerCode_LedgerCodeLK, but for the user in CreatedBy. It uses
    ''' the parent card when that card is exactly a UserViewModel. Otherwise it searches the
    ''' collection's or the item's own UserLK list, caching the match in m_CreatedBy_UserLK until
    ''' CreatedBy changes.
    ''' </summary>
    Public Property CreatedBy_UserLK() As LKUserViewModel
        Get
            'If this LK is inited from parent record, return it from there, otherwise look after it inside the collection
            If Not Me.ParentCollection Is Nothing AndAlso Not Me.ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(UserViewModel) Then
                ' Returns the parent card's user lookup without comparing it to CreatedBy.
                Return DirectCast(Me.ParentCollection.ParentRecordCardViewModel, UserViewModel).LKUserViewModel
            ElseIf Not Me.ParentCollection Is Nothing AndAlso Me.ParentCollection.UserLK Is Nothing Then
                ' The parent collection has no user list, so there is nothing to resolve against.
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.UserLK Is Nothing Then
                Return Nothing
            Else
                ' Example: CreatedBy is 12 and the cache holds the user with ID 12, so it is
                ' returned without a scan. Once CreatedBy becomes 30, the next read clears the
                ' cache and searches for ID 30.
                If m_CreatedBy_UserLK Is Nothing OrElse m_CreatedBy_UserLK.ID <> CreatedBy Then
                    m_CreatedBy_UserLK = Nothing
                    If Not Me.ParentCollection Is Nothing Then
                        ' First matching user wins. The loop stops as soon as an ID equals
                        ' CreatedBy.
                        For Each i As LKUserViewModel In Me.ParentCollection.UserLK
                            If i.ID = Me.CreatedBy Then
                                m_CreatedBy_UserLK = i
                                Exit For
                            End If
                        Next
                    Else
                        For Each i As LKUserViewModel In Me.UserLK
                            If i.ID = Me.CreatedBy Then
                                m_CreatedBy_UserLK = i
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' Nothing when no user entry matches CreatedBy.
                Return m_CreatedBy_UserLK
            End If
        End Get
        Set(ByVal value As LKUserViewModel)
            ' Passing Nothing clears only the cache. CreatedBy keeps its value and is re-resolved
            ' on the next read.
            m_CreatedBy_UserLK = value
            If Not m_CreatedBy_UserLK Is Nothing AndAlso CreatedBy <> m_CreatedBy_UserLK.ID Then
                CreatedBy = m_CreatedBy_UserLK.ID
                ' The dirty flag goes to the parent collection when the item is attached, and to
                ' the item itself otherwise.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every CreatedBy_ value property below reads the user through CreatedBy_UserLK on each call.
    ''' When CreatedBy matches no user, they all return Nothing, False or an empty Nullable
    ''' together.
    ''' </summary>
    Public ReadOnly Property CreatedBy_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 10000 on the editor attribute. The signature is returned exactly as the user
    ''' lookup holds it.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)> _
    Public ReadOnly Property CreatedBy_EmailSignature() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EmailSignature Value)"
            End If
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.EmailSignature
        End Get
    End Property
    Public ReadOnly Property CreatedBy_EmailSignature_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_EmailSignature), lbl) Then
                ' User label first, otherwise the "EmailSignature" text entry with "Email
                ' Signature" as the default.
                lbl = EnsembleViewModel.GetTextString("EmailSignature", "Email Signature")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property CreatedBy_EmailSignature_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_EmailSignature))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode an empty or unresolved signature hides the field. It is
                            ' shown in other modes.
                            Return CreatedBy_EmailSignature <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Boolean result: design mode and an unresolved user both give False, the same as an
    ''' unallocated licence.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")> _
    Public ReadOnly Property CreatedBy_LicenceAllocated() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.LicenceAllocated
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LicenceAllocated_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_LicenceAllocated), lbl) Then
                lbl = EnsembleViewModel.GetTextString("LicenceAllocated", "Licence Allocated")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LicenceAllocated_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_LicenceAllocated))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Under Use the licence flag shows in every view mode.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Theme text of the creating user, MaxLength 50 on the editor attribute, or Nothing when
    ''' CreatedBy does not resolve.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)> _
    Public ReadOnly Property CreatedBy_Theme() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Theme Value)"
            End If
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.Theme
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Theme_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_Theme), lbl) Then
                lbl = EnsembleViewModel.GetTextString("Theme", "Theme")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Theme_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_Theme))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Hidden in Edit mode when the theme is Nothing or "".
                            Return CreatedBy_Theme <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' The editor attribute names tblContact, but the value is read from the user lookup record, as
    ''' with the Email, Title, name, Mobile1, contact ID and BlockAllCommunication properties below.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> _
    Public ReadOnly Property CreatedBy_WorkEmail() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            End If
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.WorkEmail
        End Get
    End Property
    Public ReadOnly Property CreatedBy_WorkEmail_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_WorkEmail), lbl) Then
                lbl = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property CreatedBy_WorkEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode an empty or unresolved work email hides the field.
                            Return CreatedBy_WorkEmail <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Email of the creating user from the lookup record, MaxLength 100 on the editor attribute.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)> _
    Public ReadOnly Property CreatedBy_Email() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            End If
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.Email
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Email_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_Email), lbl) Then
                lbl = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Email_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Same blank-hides rule in Edit mode. Nothing counts as blank.
                            Return CreatedBy_Email <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Title with MaxLength 10 on the editor attribute. Design mode returns marker text instead.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)> _
    Public ReadOnly Property CreatedBy_Title() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            End If
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.Title
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Title_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_Title), lbl) Then
                lbl = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Title_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Hidden in Edit mode when the title is empty or the user is
                            ' unresolved.
                            Return CreatedBy_Title <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' First name, MaxLength 30 on the editor attribute, read through CreatedBy_UserLK.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public ReadOnly Property CreatedBy_FirstName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            End If
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.FirstName
        End Get
    End Property
    Public ReadOnly Property CreatedBy_FirstName_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_FirstName), lbl) Then
                lbl = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property CreatedBy_FirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Hidden in Edit mode when the first name is blank.
                            Return CreatedBy_FirstName <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Last name, MaxLength 30 on the editor attribute, read through CreatedBy_UserLK.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)> _
    Public ReadOnly Property CreatedBy_LastName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            End If
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.LastName
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LastName_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_LastName), lbl) Then
                lbl = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property CreatedBy_LastName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Hidden in Edit mode when the last name is blank.
                            Return CreatedBy_LastName <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Mobile number with MaxLength 20 on the editor attribute. Nothing when CreatedBy does not
    ''' resolve.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> _
    Public ReadOnly Property CreatedBy_Mobile1() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            End If
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.Mobile1
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Mobile1_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_Mobile1), lbl) Then
                lbl = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Mobile1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Hidden in Edit mode when the mobile number is blank.
                            Return CreatedBy_Mobile1 <> ""
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    <VSEditor("tblContact", "ZendevioContactID")> _
    Public ReadOnly Property CreatedBy_ZendevioContactID() As System.Nullable(Of Global.System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Global.System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' For an unresolved user, Return Nothing on a Nullable(Of Guid) property gives a
            ' Nullable with no value.
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property CreatedBy_ZendevioContactID_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_ZendevioContactID), lbl) Then
                lbl = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property CreatedBy_ZendevioContactID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Here HasValue, not a string comparison, decides Edit-mode
                            ' visibility. An unresolved user or an unset contact ID hides the
                            ' field.
                            Return CreatedBy_ZendevioContactID.HasValue
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' Boolean result: an unresolved user reads as False, the same as a user whose flag is off.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> _
    Public ReadOnly Property CreatedBy_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property CreatedBy_BlockAllCommunication_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_BlockAllCommunication), lbl) Then
                lbl = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property CreatedBy_BlockAllCommunication_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Under Use the communication block flag shows in every view mode.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
    ''' <summary>
    ''' The user record's own Archive flag, distinct from the ledger and discount code Archive
    ''' properties above. It is False in design mode or when unresolved.
    ''' </summary>
    <VSEditor("tblUser", "Archive")> _
    Public ReadOnly Property CreatedBy_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            End If
            Dim lk = Me.CreatedBy_UserLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.Archive
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Archive_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(CreatedBy_Archive), lbl) Then
                ' Uses the shared "Archive" text key, so this label matches the other Archive
                ' labels unless a user label overrides it.
                lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property CreatedBy_Archive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(CreatedBy_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Use
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Under Use the user Archive flag shows in both Edit and other view
                            ' modes.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False

        End Get
    End Property
#End Region

End Class
