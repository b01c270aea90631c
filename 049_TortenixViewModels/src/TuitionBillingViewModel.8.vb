' Exposes, for one tuition billing row, a bursary lookup resolved from the Bursary1 ID, plus a set
' of read-only debtor and contact fields read from Debtor_DebtorLK, most of them paired with a
' caption and a visibility rule. The bursary getter finds the lookup item in the parent
' collection's list or in the row's own list and caches the match. The bursary setter writes the
' chosen item's ID back and marks either the collection or the row as modified. Each debtor value
' property here returns a fixed placeholder in design mode and otherwise reads the debtor lookup
' through a null-conditional. Captions, formatting and visibility first ask user-code hooks, then
' fall back to built-in text, formats and a ViewMode-based auto-hide rule.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports Tortenix.Models

Partial Public Class TuitionBillingViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

#Region "Parent Properties"

#Region "BursaryLK"

    ''' <summary>
    ''' Look up item from ParentCollection.ParentRecordCardViewModel.LKBursaryViewModel -> ie this.BursaryLK
    ''' </summary>
    Public Property Bursary1_BursaryLK As LKBursaryViewModel
        Get

            ' Without a bursary ID there is nothing to resolve, so the branches below all assume
            ' Bursary1 has a value, and the outer Else returns Nothing.
            If Bursary1.HasValue Then

                ' The check compares GetType with Is, so it matches only when the parent record
                ' card is exactly a BursaryViewModel and not a subclass. In that case the card's
                ' own LKBursaryViewModel is returned directly. Its ID is not compared with
                ' Bursary1, and the cache field is neither read nor written.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(BursaryViewModel) Then

                    Return CType(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then

                    ' The row sits in a collection whose lookup list is not loaded, so no match is
                    ' possible. The cache field is left untouched and is not returned.
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso Me.BursaryLK Is Nothing Then

                    ' With no parent collection the row would search its own BursaryLK list. When
                    ' that list is missing as well, there is nothing to search.
                    Return Nothing

                Else

                    ' The cached item is reused only while its ID still equals Bursary1, so the
                    ' first read after Bursary1 changes rebuilds it. For example, if the cache
                    ' holds ID 4 and Bursary1 becomes 7, the cache test fails, the field is
                    ' cleared and the list is scanned for 7.
                    If m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Bursary1 Then

                        ' Clearing first means a failed search leaves Nothing rather than the
                        ' stale item. Because Nothing fails the test above, each later read
                        ' searches the list again until an item with the ID appears.
                        m_Bursary1_BursaryLK = Nothing

                        ' Whenever the row belongs to a collection, the collection's shared list
                        ' is searched instead of the row's own BursaryLK.
                        If ParentCollection IsNot Nothing Then

                            For Each _item In ParentCollection.BursaryLK

                                ' This is a linear scan in list order. With duplicate IDs, Exit
                                ' For keeps the first matching item, so later duplicates are never
                                ' returned.
                                If _item.ID = Bursary1 Then

                                    m_Bursary1_BursaryLK = _item
                                    Exit For

                                End If

                            Next

                        Else

                            ' The same first-match scan runs over the row's own lookup list. It is
                            ' reached only when ParentCollection is Nothing and BursaryLK is
                            ' present.
                            For Each Bursary1_LK In BursaryLK

                                If Bursary1_LK.ID = Bursary1 Then

                                    m_Bursary1_BursaryLK = Bursary1_LK
                                    Exit For

                                End If

                            Next

                        End If

                    End If

                    ' The result is the still-valid cached item, the item just found, or Nothing
                    ' when no item in the searched list carries Bursary1's ID.
                    Return m_Bursary1_BursaryLK

                End If

            Else

                Return Nothing

            End If

        End Get
        Set(ByVal value As LKBursaryViewModel)

            ' The setter stores the item in the cache before anything else, so the next read
            ' returns it without a search as long as its ID equals Bursary1.
            m_Bursary1_BursaryLK = value
            ' Bursary1 is rewritten and the modified flag raised only when a non-null item carries
            ' an ID that differs from Bursary1, or when Bursary1 is empty. Re-selecting the
            ' current item, or assigning Nothing, changes only the cache. After Nothing is
            ' assigned, the next read scans the list again using the unchanged Bursary1.
            If m_Bursary1_BursaryLK IsNot Nothing AndAlso (Bursary1 Is Nothing _
             OrElse Bursary1 <> m_Bursary1_BursaryLK?.ID) Then

                ' Writing the ID keeps Bursary1 and the cached item in step, so the getter's ID
                ' comparison passes on the next read and no search is done.
                Bursary1 = m_Bursary1_BursaryLK?.ID

                ' An attached row reports the change on its ParentCollection; a detached row sets
                ' only its own Modified flag.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' Reads through the Bursary1_BursaryLK getter, so it follows the same parent-type shortcut,
    ''' list choice and caching. The null-conditional yields Nothing when no bursary resolves or
    ''' Bursary1 is empty.
    ''' </summary>
    Public ReadOnly Property Bursary1_DisplayName() As String
        Get

            ' In the designer a fixed marker text is returned, so layouts show something without
            ' resolving any lookup data.
            If Bootstrapper.isDesignMode Then

                Return "(DisplayName)"

            Else

                Return Bursary1_BursaryLK?.DisplayName

            End If

        End Get
    End Property

#End Region

#End Region

#Region "Join Table Properties"

#Region "Debtor"

#Region "DDStartDate"

    ''' <summary>
    ''' The user-code hook is asked first, keyed by the property name. NoOverride hides the field,
    ''' ForceShow shows it and DecideAutoHide applies the built-in rule. Any other result hides it.
    ''' The _Visible properties below all share this outer structure and differ only in the
    ''' auto-hide test.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    ' The auto-hide rule applies only in View mode, where an empty value has
                    ' nothing to display; in any other ViewMode the field stays visible. For
                    ' example, in View mode with Debtor_DDStartDate equal to Nothing the result is
                    ' False, while in any other mode it is True.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        If Debtor_DDStartDate Is Nothing Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "GiftAidAgreementDate"

    ''' <summary>
    ''' A read-only pass-through of the debtor lookup's agreement date. The attribute carries a
    ''' table name and a column name but no MaxLength, since the value is a date.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate() As DateTime?
        Get

            If Bootstrapper.isDesignMode Then

                ' The design-time placeholder is a string literal that VB converts implicitly to
                ' the nullable date return type.
                Return "01-Jan-2000"

            Else

                ' Gives Nothing when there is no debtor lookup or the lookup holds no date. The
                ' formatter and the visibility rule below both treat that as empty.
                Return Debtor_DebtorLK?.GiftAidAgreementDate

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted() As String
        Get

            Dim _sFormattedValue As String = ""
            ' The user-code hook gets the first chance to supply the text. Only when it returns
            ' False is the built-in format applied, and a null date then leaves the empty string
            ' that is returned.
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", _sFormattedValue) = False Then
                If Debtor_GiftAidAgreementDate IsNot Nothing Then

                    ' The pattern dd-MMM-yy gives a two-digit day, a month abbreviation and a
                    ' two-digit year. The month abbreviation comes from the current UI culture, so
                    ' it follows the user's display language while the numeric parts keep the same
                    ' form.
                    _sFormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)

                End If
            End If
            Return _sFormattedValue

        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label() As String
        Get

            Dim _sValue As String = ""
            ' The user-code hook, keyed by the full property name, may supply the caption.
            ' Otherwise GetTextString is asked for the bare column key with an English default.
            ' Because the key drops the Debtor_ prefix, any other property that asks with the same
            ' key gets the same caption text.
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", _sValue) = False Then
                _sValue = EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' A null date counts as empty and hides the field in View mode, and this
                        ' includes the case where no debtor lookup is resolved.
                        If Debtor_GiftAidAgreementDate Is Nothing Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "Join Table Contact Properties"

#Region "ContactName"

    ''' <summary>
    ''' This property has no setter, so a bound editor cannot write the contact name back through
    ''' it. The attribute's MaxLength argument for this string is 100.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName() As String
        Get

            If Bootstrapper.isDesignMode Then

                Return "(ContactName Value)"

            Else

                ' The null-conditional returns Nothing when Debtor_DebtorLK is Nothing instead of
                ' raising an error.
                Return Debtor_DebtorLK?.ContactName

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label() As String
        Get

            Dim _sValue As String = ""
            ' Follows the same hook-then-text-key fallback as the other captions, using the key
            ' ContactName.
            If UserGetLabelDsc("Debtor_ContactName", _sValue) = False Then
                _sValue = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_ContactName")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' VB's = on strings treats Nothing as equal to "", so a missing debtor
                        ' lookup and an empty name both hide the field in View mode.
                        If Debtor_ContactName = "" Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "Individual"

    ''' <summary>
    ''' A Boolean flag from the debtor lookup; in design mode it returns False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual() As Boolean
        Get

            If Bootstrapper.isDesignMode Then

                Return False

            Else

                Return Debtor_DebtorLK?.Individual

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label() As String
        Get

            Dim _sValue As String = ""
            ' The caption key and the English default are the same word here.
            If UserGetLabelDsc("Debtor_Individual", _sValue) = False Then
                _sValue = EnsembleViewModel.GetTextString("Individual", "Individual")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Individual")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    ' Both branches return True because a Boolean has no empty state to hide on.
                    ' Under DecideAutoHide the field is therefore always shown, and only
                    ' NoOverride or an unrecognised hook result hides it.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        Return True

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "ContactCategory"

    ''' <summary>
    ''' An Integer value taken from the debtor lookup, with a fixed sample returned in design mode.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory() As Integer
        Get

            If Bootstrapper.isDesignMode Then

                Return 1

            Else

                Return Debtor_DebtorLK?.ContactCategory

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label() As String
        Get

            Dim _sValue As String = ""
            ' Same caption fallback, using the key ContactCategory.
            If UserGetLabelDsc("Debtor_ContactCategory", _sValue) = False Then
                _sValue = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Zero is treated as the empty category. For example, in View mode a
                        ' category of 0 hides the field while a category of 3 shows it.
                        If Debtor_ContactCategory = 0 Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "Title"

    ''' <summary>
    ''' A short string field; the attribute's MaxLength argument is 10.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title() As String
        Get

            If Bootstrapper.isDesignMode Then

                Return "(Title Value)"

            Else

                Return Debtor_DebtorLK?.Title

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label() As String
        Get

            Dim _sValue As String = ""
            ' Same caption fallback, using the key Title, with an identical default text.
            If UserGetLabelDsc("Debtor_Title", _sValue) = False Then
                _sValue = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Title")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Only Nothing or an exact empty string counts as blank. A title made only
                        ' of spaces is not equal to "" and stays visible in View mode.
                        If Debtor_Title = "" Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "FirstName"

    ''' <summary>
    ''' The attribute gives a MaxLength of 30, the same limit as LastName.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName() As String
        Get

            If Bootstrapper.isDesignMode Then

                Return "(FirstName Value)"

            Else

                Return Debtor_DebtorLK?.FirstName

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_FirstName", _sValue) = False Then
                ' The caption key has no space, while the default text does, so translation tables
                ' look the entry up by the compact key.
                _sValue = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_FirstName")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' The empty-string test hides a missing or blank first name in View mode,
                        ' independently of LastName.
                        If Debtor_FirstName = "" Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "LastName"

    ''' <summary>
    ''' Read from the same debtor lookup as FirstName, so both become Nothing together when no
    ''' debtor resolves.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName() As String
        Get

            If Bootstrapper.isDesignMode Then

                Return "(LastName Value)"

            Else

                Return Debtor_DebtorLK?.LastName

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_LastName", _sValue) = False Then
                ' Same caption fallback, using the key LastName.
                _sValue = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LastName")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Hides a missing or blank surname in View mode, while other modes always
                        ' show it under DecideAutoHide.
                        If Debtor_LastName = "" Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "AddressLine1"

    ''' <summary>
    ''' The address lines, Town and County each carry a MaxLength of 50 in their attributes.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1() As String
        Get

            If Bootstrapper.isDesignMode Then

                Return "(AddressLine1 Value)"

            Else

                Return Debtor_DebtorLK?.AddressLine1

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", _sValue) = False Then
                ' Same caption fallback, using the key AddressLine1.
                _sValue = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Each address part is tested on its own, so in View mode a blank line
                        ' hides only its own field.
                        If Debtor_AddressLine1 = "" Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "AddressLine2"

    ''' <summary>
    ''' Reads the second address line the same way as the first.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2() As String
        Get

            If Bootstrapper.isDesignMode Then

                Return "(AddressLine2 Value)"

            Else

                Return Debtor_DebtorLK?.AddressLine2

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", _sValue) = False Then
                ' Same caption fallback, using the key AddressLine2.
                _sValue = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' For example, with the first line filled and the second line empty, in
                        ' View mode the first shows and the second is hidden.
                        If Debtor_AddressLine2 = "" Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "Town"

    ''' <summary>
    ''' A town text value read from the debtor lookup, with a marker string in design mode.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town() As String
        Get

            If Bootstrapper.isDesignMode Then

                Return "(Town Value)"

            Else

                Return Debtor_DebtorLK?.Town

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_Town", _sValue) = False Then
                ' Same caption fallback, using the key Town.
                _sValue = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Town")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Hidden in View mode when Nothing or "".
                        If Debtor_Town = "" Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "County"

    ''' <summary>
    ''' A county text value read from the debtor lookup in the same way as Town.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County() As String
        Get

            If Bootstrapper.isDesignMode Then

                Return "(County Value)"

            Else

                Return Debtor_DebtorLK?.County

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_County", _sValue) = False Then
                ' Same caption fallback, using the key County.
                _sValue = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_County")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Auto-hides under the same empty-string rule as the other address parts.
                        If Debtor_County = "" Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "PostCode"

    ''' <summary>
    ''' The attribute's MaxLength argument is 10, matching Title.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode() As String
        Get

            If Bootstrapper.isDesignMode Then

                Return "(PostCode Value)"

            Else

                Return Debtor_DebtorLK?.PostCode

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_PostCode", _sValue) = False Then
                ' Same caption fallback, using the key PostCode.
                _sValue = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_PostCode")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' A blank postcode is hidden in View mode only.
                        If Debtor_PostCode = "" Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "Email"

    ''' <summary>
    ''' The attribute gives a MaxLength of 100, matching ContactName.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email() As String
        Get

            If Bootstrapper.isDesignMode Then

                Return "(Email Value)"

            Else

                Return Debtor_DebtorLK?.Email

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_Email", _sValue) = False Then
                ' Same caption fallback, using the key Email.
                _sValue = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Email")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' A missing or empty address is hidden in View mode; no format check is
                        ' made here.
                        If Debtor_Email = "" Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "Mobile1"

    ''' <summary>
    ''' A phone text value whose attribute gives a MaxLength of 20, the same as LandLine1.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1() As String
        Get

            If Bootstrapper.isDesignMode Then

                Return "(Mobile1 Value)"

            Else

                Return Debtor_DebtorLK?.Mobile1

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", _sValue) = False Then
                ' Same caption fallback, using the key Mobile1.
                _sValue = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Mobile1")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Hidden in View mode when Nothing or "".
                        If Debtor_Mobile1 = "" Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "LandLine1"

    ''' <summary>
    ''' A second phone text value, read the same way as Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1() As String
        Get

            If Bootstrapper.isDesignMode Then

                Return "(LandLine1 Value)"

            Else

                Return Debtor_DebtorLK?.LandLine1

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", _sValue) = False Then
                ' Same caption fallback, using the key LandLine1.
                _sValue = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_LandLine1")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' Mobile1 and LandLine1 hide independently, so either one can show alone.
                        If Debtor_LandLine1 = "" Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "ZendevioContactID"

    ''' <summary>
    ''' A nullable Guid read from the debtor lookup. In design mode a fixed literal is parsed on
    ''' each call.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID() As Guid?
        Get

            If Bootstrapper.isDesignMode Then

                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else

                Return Debtor_DebtorLK?.ZendevioContactID

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", _sValue) = False Then
                ' Same caption fallback, using the property name without the Debtor_ prefix as the
                ' key.
                _sValue = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' The test is Is Nothing rather than a comparison with any particular
                        ' Guid, so only a missing value hides the field in View mode.
                        If Debtor_ZendevioContactID Is Nothing Then

                            Return False

                        Else

                            Return True

                        End If

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#Region "BlockAllCommunication"

    ''' <summary>
    ''' A Boolean flag from the debtor lookup, with False returned in design mode.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication() As Boolean
        Get

            If Bootstrapper.isDesignMode Then

                Return False

            Else

                Return Debtor_DebtorLK?.BlockAllCommunication

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", _sValue) = False Then
                ' Same caption fallback, using the key BlockAllCommunication.
                _sValue = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' As with Individual, both branches show the field, so only the hook can
                        ' hide it.
                        Return True

                    Else

                        Return True

                    End If

                Case Else
                    Return False

            End Select

        End Get
    End Property

#End Region

#End Region

#Region "Archive"

    ''' <summary>
    ''' The attribute names the debtor table rather than the contact table, yet the value is read
    ''' the same way through Debtor_DebtorLK.
    ''' </summary>
    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive() As Boolean
        Get

            If Bootstrapper.isDesignMode Then

                Return False

            Else

                Return Debtor_DebtorLK?.Archive

            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Label() As String
        Get

            Dim _sValue As String = ""
            If UserGetLabelDsc("Debtor_Archive", _sValue) = False Then
                ' Same caption fallback, using the key Archive.
                _sValue = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return _sValue

        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Debtor_Archive")

                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DecideAutoHide

                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then

                        ' A Boolean field with no empty state, so DecideAutoHide shows it in every
                        ' ViewMode.
                        Return True

                    Else

                        Return True

                    End If

                Case Else
                    ' An unrecognised hook result hides the field, the same as NoOverride.
                    Return False

            End Select

        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

End Class
