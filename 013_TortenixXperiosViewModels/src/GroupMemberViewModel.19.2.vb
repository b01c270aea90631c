' Exposes a group member's booker contact details and up to two bursary lookups as read-only
' bindable values, each paired with a label and a visibility flag. Booker values are read through
' Booker_BookerLK. Bursary values go through Bursary1_BursaryLK and Bursary2_BursaryLK, which
' resolve a bursary row from the parent BursaryViewModel, from the parent collection's BursaryLK
' list, or from the member's own BursaryLK list, and cache the match. Labels come from
' UserGetLabelDsc first and fall back to XperiosLanguage. Visibility starts from
' UserCodeCheckVisibility, and AutoHide hides an empty text or ID field, but only in Details view
' mode.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

#Region " Booker "

#Region " AddressLine1 "

    Public ReadOnly Property Booker_AddressLine1_Label As String
        Get
            Dim value As String = ""
            ' UserGetLabelDsc fills value and returns True when a custom label exists for this
            ' key. Only a False result triggers the language lookup, so a custom label overrides
            ' the shared translation.
            If UserGetLabelDsc("Booker_AddressLine1", value) = False Then
                value = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Combines the configured visibility with the field's content. Show and Hide are absolute.
    ''' Under AutoHide, the field is hidden only when the view is in Details mode and the value is
    ''' empty, so editing modes still offer an empty box to fill in.
    ''' </summary>
    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            ' The key matches the label key and the property prefix, so user configuration for
            ' this field is looked up under the same name in both places.
            Select Case UserCodeCheckVisibility("Booker_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Example: AutoHide in Details mode with Booker_AddressLine1 = "" returns False.
                ' The same field in any other view mode returns True, whatever its content.
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' In VB a Nothing string compares equal to "", so a member with no booker
                        ' loaded, where the value is Nothing, is hidden in the same way as an
                        ' empty address.
                        If Booker_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any visibility result other than Hide, Show or AutoHide hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " AddressLine2 "

    ''' <summary>
    ''' The attribute ties the property to the AddressLine2 column of tblContact, with a
    ''' 50-character limit for editors.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine2 As String
        Get
            ' In design mode a fixed placeholder is returned, so the designer never touches booker
            ' data.
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine2 Value)"
            ' The null-conditional returns Nothing when no booker row is linked, instead of
            ' throwing.
            Return Booker_BookerLK?.AddressLine2
        End Get
    End Property

    ''' <summary>
    ''' Follows the same label rule as AddressLine1: a custom label under "Booker_AddressLine2"
    ''' first, then the language key "AddressLine2".
    ''' </summary>
    Public ReadOnly Property Booker_AddressLine2_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Booker_AddressLine2", value) = False Then
                value = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The AutoHide rule here uses Booker_AddressLine2, so in Details mode an address with no
    ''' second line, or no booker at all, is hidden.
    ''' </summary>
    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Booker_AddressLine2 = "" Then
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

#Region " Town "

    ''' <summary>
    ''' The Town value is read from the linked booker row and limited to 50 characters in editors.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Booker_Town As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
            Return Booker_BookerLK?.Town
        End Get
    End Property

    Public ReadOnly Property Booker_Town_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Booker_Town", value) = False Then
                value = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Town follows the same Hide/Show/AutoHide rule as the address lines. An empty or missing town
    ''' is hidden only in Details mode.
    ''' </summary>
    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Booker_Town = "" Then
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

#Region " County "

    ''' <summary>
    ''' The County value is read from the linked booker row, with the same 50-character limit as
    ''' Town.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Booker_County As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
            Return Booker_BookerLK?.County
        End Get
    End Property

    Public ReadOnly Property Booker_County_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Booker_County", value) = False Then
                value = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' With AutoHide in Details mode, an empty County is hidden. Other view modes always show it.
    ''' </summary>
    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Booker_County = "" Then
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

#Region " PostCode "

    ''' <summary>
    ''' PostCode is capped at 10 characters, the shortest limit among the booker's text fields.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Booker_PostCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
            Return Booker_BookerLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Booker_PostCode_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Booker_PostCode", value) = False Then
                value = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' With AutoHide in Details mode, a missing or empty post code hides the field.
    ''' </summary>
    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Booker_PostCode = "" Then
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

#Region " Email "

    ''' <summary>
    ''' Email allows up to 100 characters, and its value is Nothing when no booker is linked.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
            Return Booker_BookerLK?.Email
        End Get
    End Property

    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Booker_Email", value) = False Then
                value = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Email follows the shared AutoHide rule: it is hidden in Details mode when blank, and shown
    ''' in every other mode.
    ''' </summary>
    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Booker_Email = "" Then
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

#Region " Mobile1 "

    ''' <summary>
    ''' Mobile1 is capped at 20 characters and read from the booker row through the
    ''' null-conditional.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Mobile1 Value)"
            Return Booker_BookerLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Booker_Mobile1", value) = False Then
                value = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' A blank Mobile1 is hidden only under AutoHide in Details mode.
    ''' </summary>
    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Booker_Mobile1 = "" Then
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

#Region " LandLine1 "

    ''' <summary>
    ''' LandLine1 mirrors Mobile1: 20 characters, and Nothing when no booker is linked.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LandLine1 Value)"
            Return Booker_BookerLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Booker_LandLine1", value) = False Then
                value = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' A blank LandLine1 is hidden only under AutoHide in Details mode.
    ''' </summary>
    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Booker_LandLine1 = "" Then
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

#Region " ZendevioContactID "

    ''' <summary>
    ''' A nullable Guid, so the result is Nothing both when the booker has no value and when no
    ''' booker is linked.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Booker_BookerLK?.ZendevioContactID
        End Get
    End Property

    ''' <summary>
    ''' The label comes from a custom "Booker_ZendevioContactID" entry, or otherwise from the
    ''' language key "ZendevioContactID".
    ''' </summary>
    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Booker_ZendevioContactID", value) = False Then
                value = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        ' ZendevioContactID is a Guid?, so AutoHide tests for Nothing rather
                        ' than an empty string. This also hides the field when no booker is
                        ' loaded.
                        If Booker_ZendevioContactID Is Nothing Then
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

#Region " BlockAllCommunication "

    ''' <summary>
    ''' A Boolean field, so an unloaded booker has to be mapped to a definite value instead of
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            ' If() collapses a missing booker to False. Without it, the Boolean? from the
            ' null-conditional would have no value to return.
            Return If(Booker_BookerLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Booker_BlockAllCommunication", value) = False Then
                value = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' A Boolean always has a value, so AutoHide has nothing empty to hide, and this field stays
    ''' visible unless it is explicitly hidden.
    ''' </summary>
    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Every view mode falls through to Case Else and returns True, so AutoHide
                    ' behaves like Show for this field.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Archive "

    ''' <summary>
    ''' Unlike the other booker fields, this one maps to tblBooker rather than tblContact.
    ''' </summary>
    <VSEditor("tblBooker", "Archive")>
    Public ReadOnly Property Booker_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            ' When no booker is linked, the null-conditional yields Nothing, and VB's conversion
            ' to Boolean turns that into False.
            Return Booker_BookerLK?.Archive
        End Get
    End Property

    Public ReadOnly Property Booker_Archive_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Booker_Archive", value) = False Then
                value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' As with BlockAllCommunication, AutoHide shows Archive in every view mode.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region " Bursary "

#Region " Bursary1 "

    ''' <summary>
    ''' Cache for the bursary row that matches Bursary1. The getter fills it lazily, and the setter
    ''' overwrites it directly.
    ''' </summary>
    Private m_Bursary1_BursaryLK As LKBursaryViewModel = Nothing
    ''' <summary>
    ''' Resolves the bursary row for Bursary1. With no Bursary1 ID it returns Nothing. Inside a
    ''' collection owned by a BursaryViewModel, it returns that parent's own row. Otherwise it
    ''' searches the parent collection's BursaryLK list, or the member's own list when there is no
    ''' parent collection.
    ''' </summary>
    Public Property Bursary1_BursaryLK As LKBursaryViewModel
        Get
            ' A null Bursary1 short-circuits before any parent or list access, so members without
            ' a bursary never search.
            If Me.Bursary1 Is Nothing = True Then Return Nothing

            '// Attempt to pull by parent
            If Me.ParentCollection IsNot Nothing AndAlso
               Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
               Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(Tortenix.Xperios.ViewModels.BursaryViewModel) Then
                ' Here the parent's LKBursaryViewModel is returned as is, without comparing its ID
                ' with Bursary1 and without updating the cache.
                Dim objParent As Xperios.ViewModels.BursaryViewModel = DirectCast(Me.ParentCollection.ParentUpdateableViewModel, Xperios.ViewModels.BursaryViewModel)
                Return objParent.LKBursaryViewModel
            End If
            ' A parent collection with no BursaryLK list means there is nothing to search. The
            ' member's own list is not consulted in this case.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.BursaryLK Is Nothing Then
                Return Nothing
            End If
            ' Only a member outside any collection uses its own BursaryLK, so Nothing is returned
            ' when that list is missing too.
            If Me.ParentCollection Is Nothing AndAlso Me.BursaryLK Is Nothing Then
                Return Nothing
            End If

            ' The cached row is reused only while its ID still equals Bursary1, so changing
            ' Bursary1 forces a new search. The first row with a matching ID wins. If no row
            ' matches, Nothing is returned.
            If m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Me.Bursary1 Then
                ' Clearing before the search makes sure a failed search leaves Nothing cached,
                ' rather than the row for a previous ID.
                m_Bursary1_BursaryLK = Nothing
                ' The parent collection's list takes precedence whenever a parent exists, so
                ' members of a collection share one lookup list.
                If Me.ParentCollection IsNot Nothing Then
                    '// Use parent collection
                    For Each itm In Me.ParentCollection.BursaryLK
                        If itm.ID = Me.Bursary1 Then
                            m_Bursary1_BursaryLK = itm
                            Exit For
                        End If
                    Next
                Else
                    '// Use local collection
                    For Each itm In Me.BursaryLK
                        If itm.ID = Me.Bursary1 Then
                            m_Bursary1_BursaryLK = itm
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_Bursary1_BursaryLK
        End Get
        Set(value As LKBursaryViewModel)
            ' The new row is cached before the checks, so assigning Nothing clears the cache but
            ' leaves Bursary1 unchanged.
            m_Bursary1_BursaryLK = value
            If m_Bursary1_BursaryLK IsNot Nothing Then
                ' The Is Nothing test is needed because comparing a null Bursary1 with <> gives
                ' Nothing, which If treats as False. Without it, a first assignment would never
                ' store the ID.
                If Me.Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Me.Bursary1 Is Nothing Then
                    Me.Bursary1 = m_Bursary1_BursaryLK.ID
                    ' For an attached member the parent collection is flagged as modified; for a
                    ' standalone member its own Modified flag is set instead.
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The display text of the resolved bursary, or Nothing when Bursary1 resolves to no row.
    ''' </summary>
    Public ReadOnly Property Bursary1_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            ' Each read goes through Bursary1_BursaryLK, so the display name follows any change to
            ' Bursary1 on the next access.
            Return Bursary1_BursaryLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The bursary description, read from the resolved row and limited to 50 characters in editors.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(BursaryDsc Value)"
            Return Bursary1_BursaryLK?.BursaryDsc
        End Get
    End Property

    ''' <summary>
    ''' The language fallback key "BursaryDsc" is shared with Bursary2, so only a custom label keyed
    ''' by the prefixed name tells the two captions apart.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Bursary1_BursaryDsc", value) = False Then
                value = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Under AutoHide in Details mode, this hides when Bursary1 is unset, when no row matches, or
    ''' when the description is empty, because all three produce Nothing or "".
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Bursary1_BursaryDsc = "" Then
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

    ''' <summary>
    ''' The bursary's Archive flag. A missing row becomes False through VB's conversion of Nothing
    ''' to Boolean.
    ''' </summary>
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return Bursary1_BursaryLK?.Archive
        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Bursary1_Archive", value) = False Then
                value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' A Boolean field, so AutoHide returns True in every view mode.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Bursary2 "

    ''' <summary>
    ''' Cache for the bursary row that matches Bursary2, filled by the getter and overwritten by the
    ''' setter.
    ''' </summary>
    Private m_Bursary2_BursaryLK As LKBursaryViewModel = Nothing
    ''' <summary>
    ''' Resolves Bursary2 in the same order as Bursary1: null ID, then a BursaryViewModel parent,
    ''' then the parent collection's list, then the member's own list.
    ''' </summary>
    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            ' Without a Bursary2 ID there is no lookup, and Nothing is returned.
            If Me.Bursary2 Is Nothing = True Then Return Nothing

            '// Attempt to pull by parent
            If Me.ParentCollection IsNot Nothing AndAlso
               Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
               Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(Tortenix.Xperios.ViewModels.BursaryViewModel) Then
                ' When the owning view model is a BursaryViewModel, its own lookup row is
                ' returned, whatever the value of Bursary2.
                Dim objParent As Xperios.ViewModels.BursaryViewModel = DirectCast(Me.ParentCollection.ParentUpdateableViewModel, Xperios.ViewModels.BursaryViewModel)
                Return objParent.LKBursaryViewModel
            End If
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.BursaryLK Is Nothing Then
                Return Nothing
            End If
            If Me.ParentCollection Is Nothing AndAlso Me.BursaryLK Is Nothing Then
                Return Nothing
            End If

            ' The cached row is kept as long as its ID still equals Bursary2. A differing ID
            ' triggers a new scan, and the first matching row is stored.
            If m_Bursary2_BursaryLK Is Nothing OrElse m_Bursary2_BursaryLK.ID <> Me.Bursary2 Then
                If Me.ParentCollection IsNot Nothing Then
                    '// Use parent collection
                    For Each itm In Me.ParentCollection.BursaryLK
                        If itm.ID = Me.Bursary2 Then
                            m_Bursary2_BursaryLK = itm
                            Exit For
                        End If
                    Next
                Else
                    '// Use local collection
                    For Each itm In Me.BursaryLK
                        If itm.ID = Me.Bursary2 Then
                            m_Bursary2_BursaryLK = itm
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_Bursary2_BursaryLK
        End Get
        Set(value As LKBursaryViewModel)
            ' Assigning Nothing clears only the cache. Bursary2 keeps its current ID.
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing Then
                ' The Is Nothing check covers a null Bursary2, where <> cannot produce True.
                If Me.Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Me.Bursary2 Is Nothing Then
                    Me.Bursary2 = m_Bursary2_BursaryLK.ID
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The display name of the row resolved for Bursary2, or Nothing when none resolves.
    ''' </summary>
    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            Return Bursary2_BursaryLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The Bursary2 description, with the same 50-character editor limit as Bursary1.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(BursaryDsc Value)"
            Return Bursary2_BursaryLK?.BursaryDsc
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Bursary2_BursaryDsc", value) = False Then
                value = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' A missing or blank Bursary2 description is hidden only under AutoHide in Details mode.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                        If Bursary2_BursaryDsc = "" Then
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

    ''' <summary>
    ''' The Archive flag of the Bursary2 row.
    ''' </summary>
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            ' When no row resolves, Nothing converts to False for the Boolean result.
            Return Bursary2_BursaryLK?.Archive
        End Get
    End Property

#End Region

#End Region

End Class
