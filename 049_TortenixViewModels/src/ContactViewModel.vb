' Exposes the fields of one contact record to a data-bound view, giving each field a value
' property plus Label, Visible and ToolTip companions that a view can bind alongside it. Getters
' return a fixed sample in designer mode, otherwise read ItemModel, and fall back to
' LKContactViewModel by column name when no model is loaded. Setters write into ItemModel through
' ChangePropertyValue, raise change notification only when that call reports a change, and then
' call PropertyModified with the prior value. Labels, visibility and tooltips ask user hooks first
' and fall back to built-in defaults. Setters read ItemModel directly, so it must be assigned
' before any field is written.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports Tortenix.Core

Partial Public Class ContactViewModel
    Inherits RecordCardBaseViewModel(Of ContactModel)

    Private m_BusinessType_BusinessTypeLK As LKBusinessTypeViewModel
    Private ContactCategoryLoaded As Integer
    Private m_ContactDisplayMode As ContactDisplayModeEnum
    Private m_IsPersion As Boolean
    Private m_ZendevioAccessViewModel As ZendevioAccessViewModel
    Private m_CountryCode_CountryCodeLK As Zendevio.Models.Culture.Country
    Private m_ConsentDetails_Expanded As Boolean
    Private m_ContactAssociations_Expanded As Boolean
    Private m_Activity_SelectByContactIDViewModelCollection As Activity_SelectByContactIDViewModelCollection
    Private m_LKContactViewModelCollection As LKContactViewModelCollection
    Private m_ContactAssociationViewModel As ContactAssociationViewModel
    Private m_ZendevioContactModel As Zendevio.Models.ZendevioContactModel

#Region "Properties"

#Region "DB Fields"

#Region "ContactID"

    ''' <summary>
    ''' The attribute records the tblContact column that this property maps to. The string fields
    ''' below also carry a MaxLength that matches their column width.
    ''' </summary>
    <VSEditor("tblContact", "ContactID")>
    Public Property ContactID As Guid
        Get
            ' Designer mode short-circuits before either data source is touched, so a designer can
            ' render the card without a loaded record or a lookup row.
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000") 'Sample value for Design Mode
            End If

            ' Source order is ItemModel first, then the lookup row. A card built only from a
            ' lookup entry still shows its identifier.
            If ItemModel IsNot Nothing Then Return ItemModel.ContactID
            ' The lookup row keys the identifier as "ID", not "ContactID". Every other field below
            ' reads the lookup by its own property name.
            If (LKContactViewModel IsNot Nothing) Then Return LKContactViewModel.GetValue(Of Guid)("ID")
            ' Returning Nothing from a Guid property yields the type's default value, so a card
            ' with neither source reports a default identifier rather than throwing.
            Return Nothing
        End Get
        Set(value As Guid)
            ' The old value is captured before the change call so that PropertyModified receives
            ' the value as it stood before this write.
            Dim X As Guid = ItemModel.ContactID
            ' RaisePropertyChanged is raised only when ChangePropertyValue returns True, so bound
            ' controls are not refreshed for a write that changed nothing.
            If (Me.ChangePropertyValue(ItemModel.ContactID, value, "ContactID")) Then
                RaisePropertyChanged("ContactID")
            End If
            ' PropertyModified runs whether or not the value changed. Setting the same identifier
            ' twice still reports the second write, with X equal to the new value.
            PropertyModified("ContactID", X, True)
        End Set
    End Property
    ''' <summary>
    ''' A label comes from UserGetLabelDsc when that hook returns True. Otherwise GetTextString
    ''' supplies it, keyed by the field name with an English default as the fallback text.
    ''' </summary>
    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim strReturn As String = ""
            If (UserGetLabelDsc("ContactID", strReturn) = False) Then
                strReturn = EnsembleViewModel.GetTextString("ContactID", "Contact ID")
            End If
            Return strReturn
        End Get
    End Property 'ContactID_Label
    ''' <summary>
    ''' The visibility hook has three meaningful answers. AlwaysHidden and AlwaysVisible override
    ''' everything, ImplementBaseVisibilityCheck falls through to the view-mode test, and any other
    ''' enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False 'AlwaysHidden
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True 'AlwaysVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.ImplementBaseVisibilityCheck 'Check here
                    ' Both branches return True, so in the base check the identifier is shown in
                    ' every view mode. Only the user hook can hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip uses the user-defined text when one exists. VB string equality treats Nothing as
    ''' equal to "", so a Nothing result also falls back to the default text.
    ''' </summary>
    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim strReturn As String = UserDefinedToolTip("ContactID")
            If (strReturn = "") Then strReturn = "Enter ContactID"
            Return strReturn
        End Get
    End Property 'ContactID_ToolTip
#End Region 'ContactID

#Region "ContactName"

    ''' <summary>
    ''' The ContactName column allows up to 100 characters. The attribute carries that width, and
    ''' the setter itself does not trim or check length.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(ContactName Value)" 'Sample value for Design Mode
            End If

            ' When no record is loaded, ContactName is read from the lookup row by the same column
            ' name, so lookup-only cards still display a name.
            If ItemModel IsNot Nothing Then Return ItemModel.ContactName
            If (LKContactViewModel IsNot Nothing) Then Return LKContactViewModel.GetValue(Of String)("ContactName")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely: no write, no notification and no
            ' PropertyModified. An empty string, by contrast, is written and tracked like any
            ' other value.
            If value IsNot Nothing Then
                ' The prior name is kept only inside the guarded branch. Because of this, the
                ' ignored Nothing case never reports a modification.
                Dim X As String = ItemModel.ContactName
                If (Me.ChangePropertyValue(ItemModel.ContactName, value, "ContactName")) Then
                    RaisePropertyChanged("ContactName")
                End If
                PropertyModified("ContactName", X, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactName_Label() As String
        Get
            Dim strReturn As String = ""
            ' If the hook declines, the default label text "Contact Name" is looked up under the
            ' key "ContactName". The text differs from the key only by its space.
            If (UserGetLabelDsc("ContactName", strReturn) = False) Then
                strReturn = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return strReturn
        End Get
    End Property 'ContactName_Label
    Public ReadOnly Property ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False 'AlwaysHidden
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True 'AlwaysVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.ImplementBaseVisibilityCheck 'Check here
                    ' In View mode an empty name hides the row, while Edit mode always shows it so
                    ' the user can fill it in. For example, View mode with ContactName Nothing
                    ' returns False because Nothing compares equal to "".
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This test re-enters the ContactName getter. In designer mode that getter
                        ' returns the sample text, so the field is always visible in the designer.
                        If ContactName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactName_ToolTip() As String
        Get
            Dim strReturn As String = UserDefinedToolTip("ContactName")
            ' The default tooltip uses the raw property name, giving "Enter ContactName", not the
            ' spaced label text.
            If (strReturn = "") Then strReturn = "Enter ContactName"
            Return strReturn
        End Get
    End Property 'ContactName_ToolTip
#End Region 'ContactName

#Region "Individual"

    ''' <summary>
    ''' Individual is a Boolean column, so this attribute carries no MaxLength, unlike the string
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public Property Individual As Boolean
        Get
            If (Bootstrapper.isDesignMode) Then
                ' The designer sample for Individual is False, which matches what the getter
                ' yields when neither data source exists.
                Return False
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.Individual
            If (LKContactViewModel IsNot Nothing) Then Return LKContactViewModel.GetValue(Of Boolean)("Individual")
            ' Returning Nothing from a Boolean property yields False. A card with no model and no
            ' lookup row therefore reports False.
            Return Nothing
        End Get
        Set(value As Boolean)
            Dim X As Boolean = ItemModel.Individual
            If (Me.ChangePropertyValue(ItemModel.Individual, value, "Individual")) Then
                RaisePropertyChanged("Individual")
            End If
            PropertyModified("Individual", X, True)
        End Set
    End Property
    Public ReadOnly Property Individual_Label() As String
        Get
            Dim strReturn As String = ""
            If (UserGetLabelDsc("Individual", strReturn) = False) Then
                strReturn = EnsembleViewModel.GetTextString("Individual", "Individual")
            End If
            Return strReturn
        End Get
    End Property 'Individual_Label
    Public ReadOnly Property Individual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False 'AlwaysHidden
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True 'AlwaysVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.ImplementBaseVisibilityCheck 'Check here
                    ' Both view modes show the field, so a False value is still displayed in View
                    ' mode. This differs from the string fields, which hide when empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Individual_ToolTip() As String
        Get
            ' The default tooltip becomes "Enter Individual" when the user hook returns an empty
            ' or Nothing tooltip.
            Dim strReturn As String = UserDefinedToolTip("Individual")
            If (strReturn = "") Then strReturn = "Enter Individual"
            Return strReturn
        End Get
    End Property
#End Region 'Individual

#Region "Title"

    ''' <summary>
    ''' Title is the narrowest text column, at 10 characters. Any enforcement of that width lies
    ''' outside this setter.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public Property Title As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(Title Value)" 'Sample value for Design Mode
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.Title
            If (LKContactViewModel IsNot Nothing) Then Return LKContactViewModel.GetValue(Of String)("Title")
            Return Nothing
        End Get
        Set(value As String)
            ' As with the other string fields, assigning Nothing to Title leaves the model and the
            ' modification tracking untouched.
            If value IsNot Nothing Then
                Dim X As String = ItemModel.Title
                If (Me.ChangePropertyValue(ItemModel.Title, value, "Title")) Then
                    RaisePropertyChanged("Title")
                End If
                PropertyModified("Title", X, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Title_Label() As String
        Get
            Dim strReturn As String = ""
            If (UserGetLabelDsc("Title", strReturn) = False) Then
                strReturn = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return strReturn
        End Get
    End Property 'Title_Label
    Public ReadOnly Property Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False 'AlwaysHidden
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True 'AlwaysVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.ImplementBaseVisibilityCheck 'Check here
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a blank title hides its row. Since Nothing equals "" under
                        ' VB comparison, a lookup row lacking a title hides it too.
                        If Title = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Title_ToolTip() As String
        Get
            Dim strReturn As String = UserDefinedToolTip("Title")
            If (strReturn = "") Then strReturn = "Enter Title"
            Return strReturn
        End Get
    End Property 'Title_ToolTip
#End Region 'Title

#Region "FirstName"

    ''' <summary>
    ''' FirstName, MiddleName and LastName each map to a 30-character column.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(FirstName Value)" 'Sample value for Design Mode
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.FirstName
            ' On a lookup-only card, FirstName comes from the lookup row's "FirstName" value. If
            ' the lookup lacks that value, the result depends on GetValue.
            If (LKContactViewModel IsNot Nothing) Then Return LKContactViewModel.GetValue(Of String)("FirstName")
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                ' The captured prior first name becomes the original-value argument to
                ' PropertyModified. For example, changing "Jo" to "Joe" reports "Jo".
                Dim X As String = ItemModel.FirstName
                If (Me.ChangePropertyValue(ItemModel.FirstName, value, "FirstName")) Then
                    RaisePropertyChanged("FirstName")
                End If
                PropertyModified("FirstName", X, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim strReturn As String = ""
            If (UserGetLabelDsc("FirstName", strReturn) = False) Then
                strReturn = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return strReturn
        End Get
    End Property 'FirstName_Label
    Public ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False 'AlwaysHidden
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True 'AlwaysVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.ImplementBaseVisibilityCheck 'Check here
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty first name hides the row only in View mode. The user hook can
                        ' still force it visible with AlwaysVisible, which is checked before this
                        ' test.
                        If FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FirstName_ToolTip() As String
        Get
            Dim strReturn As String = UserDefinedToolTip("FirstName")
            If (strReturn = "") Then strReturn = "Enter FirstName"
            Return strReturn
        End Get
    End Property 'FirstName_ToolTip
#End Region 'FirstName

#Region "MiddleName"

    ''' <summary>
    ''' The MiddleName mapping follows the same 30-character width as the first and last names.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public Property MiddleName As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(MiddleName Value)" 'Sample value for Design Mode
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.MiddleName
            If (LKContactViewModel IsNot Nothing) Then Return LKContactViewModel.GetValue(Of String)("MiddleName")
            Return Nothing
        End Get
        Set(value As String)
            ' Clearing the middle name must be done with "" rather than Nothing. Nothing is
            ' silently dropped here, so the old value would stay.
            If value IsNot Nothing Then
                Dim X As String = ItemModel.MiddleName
                If (Me.ChangePropertyValue(ItemModel.MiddleName, value, "MiddleName")) Then
                    RaisePropertyChanged("MiddleName")
                End If
                PropertyModified("MiddleName", X, True)
            End If
        End Set
    End Property
    Public ReadOnly Property MiddleName_Label() As String
        Get
            Dim strReturn As String = ""
            If (UserGetLabelDsc("MiddleName", strReturn) = False) Then
                strReturn = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
            End If
            Return strReturn
        End Get
    End Property 'MiddleName_Label
    Public ReadOnly Property MiddleName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False 'AlwaysHidden
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True 'AlwaysVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.ImplementBaseVisibilityCheck 'Check here
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Middle names are often blank, so in View mode this row is commonly
                        ' hidden. Edit mode always offers it.
                        If MiddleName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MiddleName_ToolTip() As String
        Get
            Dim strReturn As String = UserDefinedToolTip("MiddleName")
            If (strReturn = "") Then strReturn = "Enter MiddleName"
            Return strReturn
        End Get
    End Property 'MiddleName_ToolTip
#End Region 'MiddleName

#Region "LastName"

    ''' <summary>
    ''' LastName also has a 30-character column width.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(LastName Value)" 'Sample value for Design Mode
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.LastName
            If (LKContactViewModel IsNot Nothing) Then Return LKContactViewModel.GetValue(Of String)("LastName")
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                ' The old LastName is read from ItemModel before the change call. If ItemModel is
                ' not assigned, this line is where the setter fails.
                Dim X As String = ItemModel.LastName
                If (Me.ChangePropertyValue(ItemModel.LastName, value, "LastName")) Then
                    RaisePropertyChanged("LastName")
                End If
                PropertyModified("LastName", X, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LastName_Label() As String
        Get
            Dim strReturn As String = ""
            If (UserGetLabelDsc("LastName", strReturn) = False) Then
                strReturn = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return strReturn
        End Get
    End Property 'LastName_Label
    Public ReadOnly Property LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False 'AlwaysHidden
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True 'AlwaysVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.ImplementBaseVisibilityCheck 'Check here
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank last name hides the row in View mode, which is the same rule the
                        ' other text fields use.
                        If LastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LastName_ToolTip() As String
        Get
            Dim strReturn As String = UserDefinedToolTip("LastName")
            If (strReturn = "") Then strReturn = "Enter LastName"
            Return strReturn
        End Get
    End Property 'LastName_ToolTip
#End Region 'LastName

#Region "KnownAs"

    ''' <summary>
    ''' KnownAs shares the 100-character width used for ContactName and the email fields.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public Property KnownAs As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(KnownAs Value)" 'Sample value for Design Mode
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.KnownAs
            If (LKContactViewModel IsNot Nothing) Then Return LKContactViewModel.GetValue(Of String)("KnownAs")
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim X As String = ItemModel.KnownAs
                If (Me.ChangePropertyValue(ItemModel.KnownAs, value, "KnownAs")) Then
                    RaisePropertyChanged("KnownAs")
                End If
                PropertyModified("KnownAs", X, True)
            End If
        End Set
    End Property
    Public ReadOnly Property KnownAs_Label() As String
        Get
            Dim strReturn As String = ""
            If (UserGetLabelDsc("KnownAs", strReturn) = False) Then
                ' The label key "KnownAs" has the default text "Known As". A user hook returning
                ' True replaces it completely.
                strReturn = EnsembleViewModel.GetTextString("KnownAs", "Known As")
            End If
            Return strReturn
        End Get
    End Property 'KnownAs_Label
    Public ReadOnly Property KnownAs_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False 'AlwaysHidden
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True 'AlwaysVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.ImplementBaseVisibilityCheck 'Check here
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty KnownAs hides the row in View mode. The other name fields are
                        ' tested independently, so one being blank does not affect the rest.
                        If KnownAs = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property KnownAs_ToolTip() As String
        Get
            Dim strReturn As String = UserDefinedToolTip("KnownAs")
            If (strReturn = "") Then strReturn = "Enter KnownAs"
            Return strReturn
        End Get
    End Property 'KnownAs_ToolTip
#End Region 'KnownAs

#Region "Email"

    ''' <summary>
    ''' Email is one of two email columns, both 100 characters wide. This one is exposed as Email
    ''' and the other as WorkEmail.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(Email Value)" 'Sample value for Design Mode
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.Email
            If (LKContactViewModel IsNot Nothing) Then Return LKContactViewModel.GetValue(Of String)("Email")
            Return Nothing
        End Get
        Set(value As String)
            ' Setting Email to Nothing is a no-op, so the stored address can only be blanked by
            ' assigning "".
            If value IsNot Nothing Then
                Dim X As String = ItemModel.Email
                If (Me.ChangePropertyValue(ItemModel.Email, value, "Email")) Then
                    RaisePropertyChanged("Email")
                End If
                PropertyModified("Email", X, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Email_Label() As String
        Get
            Dim strReturn As String = ""
            If (UserGetLabelDsc("Email", strReturn) = False) Then
                strReturn = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return strReturn
        End Get
    End Property 'Email_Label
    Public ReadOnly Property Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False 'AlwaysHidden
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True 'AlwaysVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.ImplementBaseVisibilityCheck 'Check here
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty Email row is hidden. It is compared as text only,
                        ' and no address format is checked here.
                        If Email = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Email_ToolTip() As String
        Get
            Dim strReturn As String = UserDefinedToolTip("Email")
            If (strReturn = "") Then strReturn = "Enter Email"
            Return strReturn
        End Get
    End Property 'Email_ToolTip
#End Region 'Email

#Region "WorkEmail"

    ''' <summary>
    ''' WorkEmail maps to its own tblContact column and is tracked separately from Email by
    ''' PropertyModified.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public Property WorkEmail As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(WorkEmail Value)" 'Sample value for Design Mode
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.WorkEmail
            If (LKContactViewModel IsNot Nothing) Then Return LKContactViewModel.GetValue(Of String)("WorkEmail")
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim X As String = ItemModel.WorkEmail
                If (Me.ChangePropertyValue(ItemModel.WorkEmail, value, "WorkEmail")) Then
                    RaisePropertyChanged("WorkEmail")
                End If
                PropertyModified("WorkEmail", X, True)
            End If
        End Set
    End Property
    Public ReadOnly Property WorkEmail_Label() As String
        Get
            Dim strReturn As String = ""
            If (UserGetLabelDsc("WorkEmail", strReturn) = False) Then
                strReturn = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return strReturn
        End Get
    End Property 'WorkEmail_Label
    Public ReadOnly Property WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False 'AlwaysHidden
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True 'AlwaysVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.ImplementBaseVisibilityCheck 'Check here
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A contact with only a personal address shows Email but hides WorkEmail
                        ' in View mode, because each field tests its own value.
                        If WorkEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property WorkEmail_ToolTip() As String
        Get
            Dim strReturn As String = UserDefinedToolTip("WorkEmail")
            If (strReturn = "") Then strReturn = "Enter WorkEmail"
            Return strReturn
        End Get
    End Property 'WorkEmail_ToolTip
#End Region 'WorkEmail

#Region "WebSiteURL"

    ''' <summary>
    ''' WebSiteURL has the widest column here, at 256 characters. The value is stored as plain text
    ''' with no URL parsing.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public Property WebSiteURL As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(WebSiteURL Value)" 'Sample value for Design Mode
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.WebSiteURL
            If (LKContactViewModel IsNot Nothing) Then Return LKContactViewModel.GetValue(Of String)("WebSiteURL")
            Return Nothing
        End Get
        Set(value As String)
            ' Only Nothing is rejected. Any string, including one that is not a valid URL, is
            ' written and tracked.
            If value IsNot Nothing Then
                Dim X As String = ItemModel.WebSiteURL
                If (Me.ChangePropertyValue(ItemModel.WebSiteURL, value, "WebSiteURL")) Then
                    RaisePropertyChanged("WebSiteURL")
                End If
                PropertyModified("WebSiteURL", X, True)
            End If
        End Set
    End Property
    Public ReadOnly Property WebSiteURL_Label() As String
        Get
            Dim strReturn As String = ""
            If (UserGetLabelDsc("WebSiteURL", strReturn) = False) Then
                ' The label default splits the name into words as "Web Site URL", while the
                ' tooltip default keeps the raw "WebSiteURL".
                strReturn = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
            End If
            Return strReturn
        End Get
    End Property 'WebSiteURL_Label
    Public ReadOnly Property WebSiteURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False 'AlwaysHidden
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True 'AlwaysVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.ImplementBaseVisibilityCheck 'Check here
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode the URL row is hidden when blank and shown otherwise. Edit
                        ' mode always shows it.
                        If WebSiteURL = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property WebSiteURL_ToolTip() As String
        Get
            Dim strReturn As String = UserDefinedToolTip("WebSiteURL")
            If (strReturn = "") Then strReturn = "Enter WebSiteURL"
            Return strReturn
        End Get
    End Property 'WebSiteURL_ToolTip
#End Region 'WebSiteURL

#Region "LandLine1"

    ''' <summary>
    ''' LandLine1 holds up to 20 characters and is treated as free text, with no number formatting
    ''' applied here.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public Property LandLine1 As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(LandLine1 Value)" 'Sample value for Design Mode
            End If

            If ItemModel IsNot Nothing Then Return ItemModel.LandLine1
            If (LKContactViewModel IsNot Nothing) Then Return LKContactViewModel.GetValue(Of String)("LandLine1")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing phone number is ignored, so the existing number stays in ItemModel and no
            ' modification is recorded.
            If value IsNot Nothing Then
                Dim X As String = ItemModel.LandLine1
                If (Me.ChangePropertyValue(ItemModel.LandLine1, value, "LandLine1")) Then
                    RaisePropertyChanged("LandLine1")
                End If
                PropertyModified("LandLine1", X, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LandLine1_Label() As String
        Get
            Dim strReturn As String = ""
            If (UserGetLabelDsc("LandLine1", strReturn) = False) Then
                strReturn = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If
            Return strReturn
        End Get
    End Property 'LandLine1_Label
    Public ReadOnly Property LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden : Return False 'AlwaysHidden
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True 'AlwaysVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.ImplementBaseVisibilityCheck 'Check here
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank LandLine1 hides the row only in View mode. As with every field,
                        ' AlwaysVisible from the user hook overrides this test.
                        If LandLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LandLine1_ToolTip() As String
        Get
            ' When no user tooltip exists, the last field's tooltip falls back to "Enter
            ' LandLine1".
            Dim strReturn As String = UserDefinedToolTip("LandLine1")
            If (strReturn = "") Then strReturn = "Enter LandLine1"
            Return strReturn
        End Get
    End Property 'LandLine1_ToolTip
#End Region 'LandLine1

#End Region 'DB Fields

#End Region 'Properties

End Class 'ContactViewModel
