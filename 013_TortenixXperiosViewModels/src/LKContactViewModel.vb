' Exposes one contact record to bound views, reading every value through LKContactModel, which
' sits in the base class's LKBaseModel, and substituting placeholders in design mode or while no
' contact is held. Each field has up to three companions: a label that prefers a user label and
' then an XperiosLanguage entry, a visibility flag built from UserCodeCheckVisibility, and
' sometimes a formatted text. Under the Notspecified code that flag usually falls back to an
' emptiness test on the value. Derived texts such as DisplayName, SortName, GetAbbrv and
' ContactInfo are assembled from these same getters, so placeholders flow into them as well. A
' contact arrives through EnsureItemLoadedAsync or GetLookupItemAsync, while the linked Zendevio
' contact loads itself in the background the first time ZendevioContactModel is read. Associations
' need LKContactAssociationViewModelCollection assigned before GetContactsAssociationsListAsync or
' AssociationsVisible is used.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.Threading
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' View model for one contact. Each field has a value property that reads LKContactModel and falls
''' back to placeholders in design mode or when no model is set. Each field also has a _Label
''' property and a _Visible property driven by UserCodeCheckVisibility, and some fields add a
''' _Formatted text property. The linked Zendevio sign-in account is loaded lazily in the background
''' on first read.
''' </summary>
Public Class LKContactViewModel

    Inherits LKBaseViewModel
    Implements ILKContactViewModel

    ''' <summary>
    ''' Guards the one-time background load of ZendevioContactModel. It becomes True as soon as the
    ''' load starts, not when it succeeds.
    ''' </summary>
    Private ZendevioLoaded As Boolean = False
    ''' <summary>
    ''' Backing field for SortSection, which is placed in front of SortName.
    ''' </summary>
    Private _SortSection As Integer

#Region "LKContactModel And Properties"

    ''' <summary>
    ''' Every value, visibility and derived getter in this class reads the contact through this
    ''' property, so replacing it changes what all of them return on their next read.
    ''' </summary>
    Public Property LKContactModel As LKContactModel Implements ILKContactViewModel.LKContactModel
        Get
            ' The getter holds no field of its own. It hands back whatever the base class
            ' currently keeps in LKBaseModel, so a write made through the base member is seen here
            ' too.
            Return Me.LKBaseModel
        End Get
        Set(value As LKContactModel)
            ' The contact is stored in the base class's LKBaseModel, so that field and
            ' LKContactModel always refer to the same object. Only the LKContactModel change is
            ' raised here. The value, label and visibility properties that read from the model are
            ' not notified one by one.
            Me.LKBaseModel = value
            ' The event is raised after the base field has been written, so a handler that reads
            ' LKContactModel inside the event already sees the new contact.
            RaisePropertyChanged("LKContactModel")
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base ID so that anything keyed on the view model's ID follows the contact held
    ''' in the model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' With no model set, a fixed placeholder ID is returned instead of throwing, the same
            ' as in design mode. Anything keyed on ID, such as the associations fetch, receives
            ' that placeholder until a model is loaded.
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                ' The placeholder is parsed again from a literal on each read. It is the same for
                ' every view model without a contact, so it cannot tell two empty view models
                ' apart.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' GetContactsAssociationsListAsync passes this value to the association lookup, so
                ' the associations always belong to the contact currently held.
                Return LKContactModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' None of the label properties in this class is ever raised as changed. A binding therefore
    ''' picks up a new user label or language only when it reads the property again.
    ''' </summary>
    Public ReadOnly Property ContactID_Label As String
        Get
            ' s starts empty and is passed to UserGetLabelDsc. When that call returns True, s is
            ' returned in whatever state the call left it, even if that is still empty.
            Dim s As String = ""
            ' This label rule is shared by every _Label property. A user-defined label from
            ' UserGetLabelDsc takes priority. Otherwise the language string keyed by the field
            ' name is used, with the English text as the default.
            If UserGetLabelDsc("ContactID", s) = False Then
                Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            ' This visibility rule is shared by every _Visible property. Hide gives False, Show
            ' gives True, and any value outside the three named members gives False. For this
            ' field, Notspecified always shows it.
            Select Case UserCodeCheckVisibility("ContactID")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ContactName is the organisation name path. GetDisplayName, GetAbbrv and SortName use it
    ''' whenever Individual is False, and that includes the no-model case.
    ''' </summary>
    Public ReadOnly Property ContactName() As String Implements ILKContactViewModel.ContactName
        Get
            ' In design mode, and also whenever no model is loaded, text properties return a
            ' "(Name Value)" style placeholder. That text is never empty, so under Notspecified
            ' the matching _Visible property reports True until a real model is set.
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(ContactName Value)"
            Else
                ' Returned exactly as stored, with no trimming, so DisplayName, SortName and the
                ' abbreviation all receive the same text, Nothing included.
                Return LKContactModel.ContactName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user label key and the language key are both "ContactName", the same string as the value
    ''' property's name. The other label properties follow this pattern.
    ''' </summary>
    Public ReadOnly Property ContactName_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactName", s) = False Then
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible() As Boolean
        Get
            ' Under Notspecified the field is shown only when it holds a value. The VB string "="
            ' treats Nothing as equal to "", so a null name and an empty name are both hidden.
            ' Every text field below follows the same rule.
            Select Case UserCodeCheckVisibility("ContactName")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A name made only of spaces is not equal to "", so it stays visible. Only a
                    ' zero-length or Nothing name is hidden under Notspecified.
                    If ContactName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns False with no model. DisplayName, GetAbbrv and SortName then take the organisation
    ''' path and use the ContactName placeholder.
    ''' </summary>
    Public ReadOnly Property Individual() As Boolean Implements ILKContactViewModel.Individual
        Get
            ' The False placeholder sends every derived text down the organisation path, so with
            ' no model DisplayName reads "(ContactName Value)".
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return False
            Else
                ' Switching this value changes the form of GetDisplayName, GetAbbrv, SortName and
                ' ContactInfo together. None of those change events is raised, so bindings to them
                ' keep their old text until they read again.
                Return LKContactModel.Individual
            End If
        End Get
    End Property

    Public ReadOnly Property Individual_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Individual", s) = False Then
                Return XperiosLanguage.GetLanguageString("Individual", "Individual")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Individual_Visible() As Boolean
        Get
            ' A Boolean has no empty state, so under Notspecified this field is always shown,
            ' whether its value is True or False. The other Boolean fields and the archive flags
            ' follow the same rule.
            Select Case UserCodeCheckVisibility("Individual")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Title is not part of DisplayName, SortName or the abbreviation, so it reaches the view only
    ''' through its own binding.
    ''' </summary>
    Public ReadOnly Property Title() As String Implements ILKContactViewModel.Title
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(Title Value)"
            Else
                ' A Nothing title is passed through as Nothing. Title_Visible treats it the same
                ' as an empty title.
                Return LKContactModel.Title
            End If
        End Get
    End Property

    Public ReadOnly Property Title_Label As String
        Get
            Dim s As String = ""
            ' When no user label is returned, the language key "Title" and the default text
            ' "Title" are the same word, so an untranslated label still reads correctly.
            If UserGetLabelDsc("Title", s) = False Then
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This test reads Title, the view model property, not the model field
                    ' directly. With no model it therefore sees the non-empty placeholder and
                    ' shows the field.
                    If Title = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FirstName feeds GetDisplayName, GetAbbrv and the tail of SortName for individual contacts.
    ''' </summary>
    Public ReadOnly Property FirstName() As String Implements ILKContactViewModel.FirstName
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                ' Returned untouched. A Nothing first name becomes "" when GetDisplayName joins it
                ' with LastName, because the & operator treats Nothing as an empty string.
                Return LKContactModel.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("FirstName", s) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This checks only the raw value. Hiding FirstName here does not remove it
                    ' from DisplayName, which joins the names whatever their visibility.
                    If FirstName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MiddleName appears only through its own field. DisplayName, SortName and GetAbbrv all leave
    ''' it out.
    ''' </summary>
    Public ReadOnly Property MiddleName() As String Implements ILKContactViewModel.MiddleName
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(MiddleName Value)"
            Else
                ' Returned as stored. A Nothing value hides the field under Notspecified, in the
                ' same way as "".
                Return LKContactModel.MiddleName
            End If
        End Get
    End Property

    Public ReadOnly Property MiddleName_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("MiddleName", s) = False Then
                Return XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property MiddleName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MiddleName")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: MiddleName "" with the Notspecified code hides the field, while the
                    ' Show code displays an empty field with its label.
                    If MiddleName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LastName comes first in SortName for individuals, so a list sorted on SortName orders people
    ''' by surname within each section.
    ''' </summary>
    Public ReadOnly Property LastName() As String Implements ILKContactViewModel.LastName
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(LastName Value)"
            Else
                ' Returned as stored. An individual with no last name gets a DisplayName that ends
                ' in a single space after the first name.
                Return LKContactModel.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("LastName", s) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The same emptiness rule as FirstName applies. A hidden LastName field still
                    ' contributes to DisplayName and SortName.
                    If LastName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' KnownAs is not used by any derived text here. DisplayName ignores it even when it is filled
    ''' in.
    ''' </summary>
    Public ReadOnly Property KnownAs() As String Implements ILKContactViewModel.KnownAs
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(KnownAs Value)"
            Else
                ' Passed through as stored, with no fallback to FirstName when it is empty.
                Return LKContactModel.KnownAs
            End If
        End Get
    End Property

    Public ReadOnly Property KnownAs_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("KnownAs", s) = False Then
                Return XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property KnownAs_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("KnownAs")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If KnownAs = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email is read by ContactInfo and, through Email_Visible, by EmailButtonVisible.
    ''' </summary>
    Public ReadOnly Property Email() As String Implements ILKContactViewModel.Email
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(Email Value)"
            Else
                ' Returned as stored. No format check is made on the address here.
                Return LKContactModel.Email
            End If
        End Get
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Email", s) = False Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no model the placeholder is not empty, so Email_Visible, and with it
                    ' EmailButtonVisible for the selected contact, report True before any contact
                    ' has loaded.
                    If Email = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WorkEmail is read by ContactInfo and, through WorkEmail_Visible, by WorkEmailButtonVisible.
    ''' </summary>
    Public ReadOnly Property WorkEmail() As String Implements ILKContactViewModel.WorkEmail
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(WorkEmail Value)"
            Else
                ' Returned as stored. When both addresses are filled in, ContactInfo shows only
                ' this one.
                Return LKContactModel.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property WorkEmail_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("WorkEmail", s) = False Then
                Return XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("WorkEmail")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: WorkEmail Nothing under Notspecified hides the field, and
                    ' WorkEmailButtonVisible is then False even for the selected contact.
                    If WorkEmail = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WebSiteURL is plain text with no button property and no derived use in this class.
    ''' </summary>
    Public ReadOnly Property WebSiteURL() As String Implements ILKContactViewModel.WebSiteURL
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(WebSiteURL Value)"
            Else
                ' Returned without validation or a scheme prefix. Whatever the model holds is what
                ' the view binds to.
                Return LKContactModel.WebSiteURL
            End If
        End Get
    End Property

    Public ReadOnly Property WebSiteURL_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("WebSiteURL", s) = False Then
                Return XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property WebSiteURL_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("WebSiteURL")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If WebSiteURL = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LandLine1 is the only number ContactInfo ever shows for a non-individual contact, and the
    ''' fallback number for an individual with no Mobile1.
    ''' </summary>
    Public ReadOnly Property LandLine1() As String Implements ILKContactViewModel.LandLine1
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(LandLine1 Value)"
            Else
                ' Returned as stored. A value made of spaces counts as present in ContactInfo,
                ' because the test there is <> "".
                Return LKContactModel.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property LandLine1_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("LandLine1", s) = False Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LandLine1")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If LandLine1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LandLine2 is shown only through its own field. ContactInfo never includes it, and it has no
    ''' button property.
    ''' </summary>
    Public ReadOnly Property LandLine2() As String Implements ILKContactViewModel.LandLine2
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(LandLine2 Value)"
            Else
                ' Returned as stored, with the same placeholder rule as LandLine1.
                Return LKContactModel.LandLine2
            End If
        End Get
    End Property

    Public ReadOnly Property LandLine2_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("LandLine2", s) = False Then
                Return XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property LandLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LandLine2")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If LandLine2 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 takes priority in ContactInfo. When it is filled in, LandLine1 is left out of the
    ''' individual's summary.
    ''' </summary>
    Public ReadOnly Property Mobile1() As String Implements ILKContactViewModel.Mobile1
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(Mobile1 Value)"
            Else
                ' Returned as stored. Mobile1ButtonVisible depends on it through Mobile1_Visible.
                Return LKContactModel.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Mobile1", s) = False Then
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: Mobile1 "" under Notspecified hides the field, and
                    ' Mobile1ButtonVisible is then False for the selected contact.
                    If Mobile1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile2 has its own button property, Mobile2ButtonVisible, but ContactInfo never shows it.
    ''' </summary>
    Public ReadOnly Property Mobile2() As String Implements ILKContactViewModel.Mobile2
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(Mobile2 Value)"
            Else
                ' Returned as stored, with the same placeholder rule as Mobile1.
                Return LKContactModel.Mobile2
            End If
        End Get
    End Property

    Public ReadOnly Property Mobile2_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Mobile2", s) = False Then
                Return XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Mobile2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile2")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Mobile2 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The address is exposed as separate parts. Nothing in this class joins them into a single
    ''' address string.
    ''' </summary>
    Public ReadOnly Property AddressLine1() As String Implements ILKContactViewModel.AddressLine1
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(AddressLine1 Value)"
            Else
                ' Returned as stored. Each address part is shown or hidden on its own, so an
                ' address with a missing line leaves no empty row under Notspecified.
                Return LKContactModel.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AddressLine1", s) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine1")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If AddressLine1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second address line, handled exactly like AddressLine1.
    ''' </summary>
    Public ReadOnly Property AddressLine2() As String Implements ILKContactViewModel.AddressLine2
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(AddressLine2 Value)"
            Else
                ' Returned as stored. A Nothing value hides the field under Notspecified.
                Return LKContactModel.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AddressLine2", s) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine2")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If AddressLine2 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town is a separate text field with no lookup behind it.
    ''' </summary>
    Public ReadOnly Property Town() As String Implements ILKContactViewModel.Town
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(Town Value)"
            Else
                ' Returned as stored, with no case or spacing changes.
                Return LKContactModel.Town
            End If
        End Get
    End Property

    Public ReadOnly Property Town_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Town", s) = False Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Town")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Town = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County is a separate text field, handled like the other address parts.
    ''' </summary>
    Public ReadOnly Property County() As String Implements ILKContactViewModel.County
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(County Value)"
            Else
                ' Returned as stored. An empty county hides its row under Notspecified.
                Return LKContactModel.County
            End If
        End Get
    End Property

    Public ReadOnly Property County_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("County", s) = False Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("County")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If County = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PostCode is kept as text, so spacing and letter case reach the view as stored.
    ''' </summary>
    Public ReadOnly Property PostCode() As String Implements ILKContactViewModel.PostCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(PostCode Value)"
            Else
                ' Returned without reformatting. No check is made against any postcode pattern.
                Return LKContactModel.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property PostCode_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PostCode", s) = False Then
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostCode")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If PostCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CountryCode is returned as a raw code. No country name is looked up here.
    ''' </summary>
    Public ReadOnly Property CountryCode() As String Implements ILKContactViewModel.CountryCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(CountryCode Value)"
            Else
                ' Returned as stored. An empty code hides the field under Notspecified.
                Return LKContactModel.CountryCode
            End If
        End Get
    End Property

    Public ReadOnly Property CountryCode_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("CountryCode", s) = False Then
                Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property CountryCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CountryCode")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CountryCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CreatedDate is a plain DateTime. Only CreatedDate_Visible treats its default value as unset.
    ''' </summary>
    Public ReadOnly Property CreatedDate() As DateTime Implements ILKContactViewModel.CreatedDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                ' This placeholder is far from DateTime.MinValue, so CreatedDate_Visible shows the
                ' field while no model is set.
                Return CDate("01-Jan-2000")
            Else
                ' A model whose CreatedDate was never filled in returns the DateTime default,
                ' which CreatedDate_Visible then hides.
                Return LKContactModel.CreatedDate
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedDate_Formatted As String
        Get
            Dim s As String = ""
            ' When UserGetFormattedValue returns True, s is shown as it stands after the call, and
            ' the default format is not applied.
            If UserGetFormattedValue("CreatedDate", s) = False Then
                ' The dd-MMM-yy format gives a two-digit day, the month abbreviation in the
                ' current UI culture's language, and a two-digit year. A value from
                ' UserGetFormattedValue takes priority over this default.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CreatedDate)
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedDate_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("CreatedDate", s) = False Then
                Return XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property CreatedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a DateTime with Nothing compares it with the default value,
                    ' DateTime.MinValue. Only a date that was never set is hidden under
                    ' Notspecified.
                    If CreatedDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Nullable return lets the view tell "no end date" apart from a real date.
    ''' ActiveToDate_Visible and ActiveToDate_Formatted both test for that.
    ''' </summary>
    Public ReadOnly Property ActiveToDate() As DateTime? Implements ILKContactViewModel.ActiveToDate
        Get
            ' Returns Nothing when the model has no ActiveToDate. That hides the field under
            ' Notspecified and sends ActiveToDate_Formatted to its final Return. In design mode,
            ' or with no model, a parsed fixed date is returned instead, so the field shows.
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then Return CDate("01-Jan-2000") Else Return If(Not LKContactModel Is Nothing AndAlso LKContactModel.ActiveToDate.HasValue, LKContactModel.ActiveToDate, Nothing)
        End Get
    End Property

    Public ReadOnly Property ActiveToDate_Formatted As String
        Get
            Dim s As String = ""
            ' A user format takes priority even when the date is Nothing. In that case s is
            ' returned as the call left it.
            If UserGetFormattedValue("ActiveToDate", s) = False Then
                ' When there is no user format and no date, this branch is skipped. The final
                ' Return s then hands back s as it stands after the UserGetFormattedValue call.
                If ActiveToDate.HasValue Then
                    ' The Nullable is formatted through the date it holds, so the output matches
                    ' CreatedDate_Formatted for the same day.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActiveToDate)
                End If
            Else
                Return s
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ActiveToDate_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ActiveToDate", s) = False Then
                Return XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property ActiveToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActiveToDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Is Nothing on a Nullable date tests only for a missing value. Any stored
                    ' date is shown under Notspecified, even DateTime.MinValue, which
                    ' CreatedDate_Visible would hide.
                    If ActiveToDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ContactCategory holds the numeric category code. ContactCategory_Formatted turns single
    ''' codes into names.
    ''' </summary>
    Public ReadOnly Property ContactCategory() As Integer Implements ILKContactViewModel.ContactCategory
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                ' The placeholder 0 makes ContactCategory_Visible hide the field under
                ' Notspecified while no model is set, unlike most fields here, and
                ' ContactCategory_Formatted gives "None".
                Return 0
            Else
                ' Returned as stored. The value is not checked against the codes listed in
                ' ContactCategory_Formatted.
                Return LKContactModel.ContactCategory
            End If
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Formatted As String
        Get
            Dim s As String = ""
            ' A user format for ContactCategory replaces the whole name table, so the Select below
            ' is skipped.
            If UserGetFormattedValue("ContactCategory", s) = False Then
                ' Each listed code is a single power of two. A value that combines codes, for
                ' example 2 + 8 = 10, matches no Case and gives "". These names are fixed text and
                ' are not passed through XperiosLanguage.
                Select Case ContactCategory
                    ' The order of the Case lines does not matter. Each line is a distinct
                    ' constant, and the value must equal one of them exactly.
                    Case 0
                        Return "None"
                    Case 1
                        Return "User"
                    Case 1024
                        Return "XperiosTeacher"
                    Case 128
                        Return "Prospect"
                    Case 16
                        Return "Centre"
                    Case 16384
                        Return "Repairer"
                    Case 2
                        Return "Debtor"
                    Case 256
                        Return "ParentGuardian"
                    Case 32
                        Return "Teacher"
                    Case 32768
                        Return "XperiosCustomer"
                    Case 4
                        Return "Crediror"
                    Case 512
                        Return "Pupil"
                    Case 64
                        Return "Booker"
                    Case 8
                        Return "School"
                    Case 8192
                        Return "XperiosUser"
                    Case Else
                        Return ""
                End Select
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactCategory", s) = False Then
                Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only category 0 is hidden under Notspecified. Any non-zero code shows the
                    ' field, including codes that ContactCategory_Formatted turns into "".
                    If ContactCategory = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Under the Show code this flag is True whatever the contact's own category is, because the
    ''' category value is never read here.
    ''' </summary>
    Public ReadOnly Property ContactCategory_None_Visible() As Boolean
        Get
            ' The per-category flags depend only on the user visibility code for that category's
            ' key, never on the contact's own category. Under Notspecified they are all shown.
            Select Case UserCodeCheckVisibility("ContactCategory_None")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_User_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_User")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_XperiosTeacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_XperiosTeacher")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Prospect_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_Prospect")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Centre_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_Centre")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Repairer_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_Repairer")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_Debtor")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_ParentGuardian_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_ParentGuardian")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Teacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_Teacher")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_XperiosCustomer_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_XperiosCustomer")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key checked here is "ContactCategory_Creditor". Renaming the key would change which user
    ''' setting controls the flag, not which category it describes.
    ''' </summary>
    Public ReadOnly Property ContactCategory_Creditor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_Creditor")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Pupil_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_Pupil")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Booker_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_Booker")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_School_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_School")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactCategory_XperiosUser_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory_XperiosUser")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Notes is returned whole, with no truncation, so long notes reach the view as stored.
    ''' </summary>
    Public ReadOnly Property Notes() As String Implements ILKContactViewModel.Notes
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(Notes Value)"
            Else
                ' Returned as stored. A Nothing value hides the field under Notspecified.
                Return LKContactModel.Notes
            End If
        End Get
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Notes", s) = False Then
                Return XperiosLanguage.GetLanguageString("Notes", "Notes")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notes made only of line breaks or spaces are not "", so they keep the field
                    ' visible.
                    If Notes = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ZendevioContactID is the key used to fetch ZendevioContactModel. Its HasValue result also
    ''' drives ZendevioSignIn_Visible and ZendevioName_Visible.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID() As Nullable(Of Guid) Implements ILKContactViewModel.ZendevioContactID
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns Nothing when the model has no linked Zendevio ID. In design mode, or
                ' with no model set, a parsed placeholder guid is returned instead. That
                ' placeholder counts as a value, so ZendevioSignIn_Visible is True and the lazy
                ' load in ZendevioContactModel also starts then.
                Return If(Not LKContactModel Is Nothing AndAlso LKContactModel.ZendevioContactID.HasValue, LKContactModel.ZendevioContactID, Nothing)
            End If
        End Get
    End Property

    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ZendevioContactID", s) = False Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field is hidden only when the contact has no linked
                    ' Zendevio ID. The nullable Guid fields below use the same test.
                    If ZendevioContactID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' BusinessType is a nullable Guid reference. This class shows only whether it is set and never
    ''' turns it into a name.
    ''' </summary>
    Public ReadOnly Property BusinessType() As Nullable(Of Guid) Implements ILKContactViewModel.BusinessType
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The If expression gives the model's own Nullable when it holds a value and
                ' Nothing otherwise, so the result equals the model's value.
                Return If(Not LKContactModel Is Nothing AndAlso LKContactModel.BusinessType.HasValue, LKContactModel.BusinessType, Nothing)
            End If
        End Get
    End Property

    Public ReadOnly Property BusinessType_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("BusinessType", s) = False Then
                Return XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property BusinessType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a missing guid hides the field. Any stored guid shows it.
                    If BusinessType Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Longitude() As Single Implements ILKContactViewModel.Longitude
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                ' Returns 1 in design mode or with no model. That value is non-zero, so
                ' Longitude_Visible reports True under Notspecified. Latitude does the same.
                Return 1
            Else
                ' Returned as stored. A model longitude of exactly 0 is then hidden under
                ' Notspecified.
                Return LKContactModel.Longitude
            End If
        End Get
    End Property

    Public ReadOnly Property Longitude_Formatted As String
        Get
            Dim s As String = ""
            ' A user format replaces the default text completely, so no culture rule applies on
            ' that path.
            If UserGetFormattedValue("Longitude", s) = False Then
                ' String.Format without a provider uses the current culture, not the UI culture
                ' used for the dates above. The decimal separator therefore follows CurrentCulture
                ' and can be a comma in some cultures.
                Return String.Format("{0}", Longitude)
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Longitude_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Longitude", s) = False Then
                Return XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Longitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Longitude")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A coordinate of exactly 0 is treated as unset and hidden under Notspecified,
                    ' even though 0 is a valid longitude.
                    If Longitude = 0.0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Latitude pairs with Longitude. Each is shown or hidden on its own, so one coordinate can
    ''' appear without the other.
    ''' </summary>
    Public ReadOnly Property Latitude() As Single Implements ILKContactViewModel.Latitude
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                ' The same non-zero placeholder as Longitude, so both coordinates show while no
                ' model is set.
                Return 1
            Else
                ' Returned as stored. A Single holds about seven significant digits, and the text
                ' in Latitude_Formatted reflects that precision.
                Return LKContactModel.Latitude
            End If
        End Get
    End Property

    Public ReadOnly Property Latitude_Formatted As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("Latitude", s) = False Then
                ' Example: a Single of 51.5 gives "51.5" under an English culture and "51,5" under
                ' a culture that uses a comma for decimals.
                Return String.Format("{0}", Latitude)
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Latitude_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Latitude", s) = False Then
                Return XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Latitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Latitude")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with Longitude, an exact 0 counts as unset.
                    If Latitude = 0.0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' BlockAllCommunication is shown as a flag only. ContactInfo and the button properties never
    ''' read it, so it does not hide any contact details.
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication() As Boolean Implements ILKContactViewModel.BlockAllCommunication
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return False
            Else
                ' Returned as stored. The False placeholder is still visible under Notspecified,
                ' because Boolean fields are always shown then.
                Return LKContactModel.BlockAllCommunication
            End If
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("BlockAllCommunication", s) = False Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BlockAllCommunication")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags are returned as one string. No splitting into separate tags happens here.
    ''' </summary>
    Public ReadOnly Property Tags() As String Implements ILKContactViewModel.Tags
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(Tags Value)"
            Else
                ' Returned as stored. An empty tag string hides the field under Notspecified.
                Return LKContactModel.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Tags", s) = False Then
                Return XperiosLanguage.GetLanguageString("Tags", "Tags")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Tags = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive flag with the model's own value, or False when no model is set.
    ''' </summary>
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return False
            Else
                ' Only this general flag overrides the base member. The role-specific archive
                ' flags below are separate properties and do not affect it.
                Return LKContactModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("Archive", s) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Nullable return keeps "never anonymised" apart from any real date.
    ''' </summary>
    Public ReadOnly Property AnonymisedDate() As DateTime? Implements ILKContactViewModel.AnonymisedDate
        Get
            ' Uses the same rule as ActiveToDate: Nothing when the model has no date, and a parsed
            ' fixed date in design mode or when no model is set.
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then Return CDate("01-Jan-2000") Else Return If(Not LKContactModel Is Nothing AndAlso LKContactModel.AnonymisedDate.HasValue, LKContactModel.AnonymisedDate, Nothing)
        End Get
    End Property

    Public ReadOnly Property AnonymisedDate_Formatted As String
        Get
            Dim s As String = ""
            ' A user format takes priority even when AnonymisedDate is Nothing.
            If UserGetFormattedValue("AnonymisedDate", s) = False Then
                ' Uses the same fall-through as ActiveToDate_Formatted. When there is no user
                ' format and no date, the final Return s is reached.
                If AnonymisedDate.HasValue Then
                    ' Uses the same dd-MMM-yy pattern and UI culture as the other date fields, so
                    ' all three dates read alike.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AnonymisedDate)
                End If
            Else
                Return s
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property AnonymisedDate_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AnonymisedDate", s) = False Then
                Return XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property AnonymisedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AnonymisedDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a missing date hides the field. A contact that was anonymised always
                    ' shows its date under Notspecified.
                    If AnonymisedDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' UserArchive is one of the role-specific archive flags. Each is read straight from its own
    ''' model field, independent of Archive and of the others.
    ''' </summary>
    Public ReadOnly Property UserArchive() As Boolean Implements ILKContactViewModel.UserArchive
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return False
            Else
                ' Returned as stored. The False placeholder applies in design mode and with no
                ' model, as for the other archive flags.
                Return LKContactModel.UserArchive
            End If
        End Get
    End Property

    Public ReadOnly Property UserArchive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("UserArchive", s) = False Then
                Return XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property UserArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserArchive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Debtor archive flag works in the same way, read directly from the model.
    ''' </summary>
    Public ReadOnly Property DebtorArchive() As Boolean Implements ILKContactViewModel.DebtorArchive
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return False
            Else
                ' Returned as stored, with no link to ContactCategory or to the Debtor category
                ' flag.
                Return LKContactModel.DebtorArchive
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorArchive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("DebtorArchive", s) = False Then
                Return XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorArchive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The School archive flag is read directly from the model.
    ''' </summary>
    Public ReadOnly Property SchoolArchive() As Boolean Implements ILKContactViewModel.SchoolArchive
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return False
            Else
                ' Returned as stored. It does not depend on SchoolName or SchoolArea being set.
                Return LKContactModel.SchoolArchive
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolArchive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("SchoolArchive", s) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolArchive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Centre archive flag is read directly from the model.
    ''' </summary>
    Public ReadOnly Property CentreArchive() As Boolean Implements ILKContactViewModel.CentreArchive
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return False
            Else
                ' Returned as stored. It does not depend on CentreArea being set.
                Return LKContactModel.CentreArchive
            End If
        End Get
    End Property

    Public ReadOnly Property CentreArchive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("CentreArchive", s) = False Then
                Return XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property CentreArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreArchive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Teacher archive flag is read directly from the model.
    ''' </summary>
    Public ReadOnly Property TeacherArchive() As Boolean Implements ILKContactViewModel.TeacherArchive
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return False
            Else
                ' Returned as stored. It does not depend on TeacherArea being set.
                Return LKContactModel.TeacherArchive
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherArchive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherArchive", s) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherArchive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Booker archive flag is read directly from the model.
    ''' </summary>
    Public ReadOnly Property BookerArchive() As Boolean Implements ILKContactViewModel.BookerArchive
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return False
            Else
                ' Returned as stored. Like every archive flag, it is always visible under
                ' Notspecified.
                Return LKContactModel.BookerArchive
            End If
        End Get
    End Property

    Public ReadOnly Property BookerArchive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("BookerArchive", s) = False Then
                Return XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property BookerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookerArchive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Pupil archive flag is read directly from the model.
    ''' </summary>
    Public ReadOnly Property PupilArchive() As Boolean Implements ILKContactViewModel.PupilArchive
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return False
            Else
                ' Returned as stored, with the same False placeholder as the other flags.
                Return LKContactModel.PupilArchive
            End If
        End Get
    End Property

    Public ReadOnly Property PupilArchive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilArchive", s) = False Then
                Return XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property PupilArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilArchive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Repairer archive flag is read directly from the model.
    ''' </summary>
    Public ReadOnly Property RepairerArchive() As Boolean Implements ILKContactViewModel.RepairerArchive
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return False
            Else
                ' Returned as stored, with the same False placeholder as the other flags.
                Return LKContactModel.RepairerArchive
            End If
        End Get
    End Property

    Public ReadOnly Property RepairerArchive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("RepairerArchive", s) = False Then
                Return XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property RepairerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerArchive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Customer archive flag is read directly from the model.
    ''' </summary>
    Public ReadOnly Property CustomerArchive() As Boolean Implements ILKContactViewModel.CustomerArchive
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return False
            Else
                ' Returned as stored, with the same False placeholder as the other flags.
                Return LKContactModel.CustomerArchive
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerArchive_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("CustomerArchive", s) = False Then
                Return XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerArchive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerArchive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' AccountNo is text, so an account number with leading zeros keeps them, unlike CustomerNo,
    ''' which is an Integer.
    ''' </summary>
    Public ReadOnly Property AccountNo() As String Implements ILKContactViewModel.AccountNo
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(AccountNo Value)"
            Else
                ' Returned as stored. An empty account number hides the field under Notspecified.
                Return LKContactModel.AccountNo
            End If
        End Get
    End Property

    Public ReadOnly Property AccountNo_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("AccountNo", s) = False Then
                Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property AccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AccountNo")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If AccountNo = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerNo() As Integer Implements ILKContactViewModel.CustomerNo
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                ' This placeholder is non-zero, so CustomerNo_Visible reports True while no model
                ' is loaded.
                Return 1
            Else
                ' Returned as stored. A real customer number of 0 is indistinguishable from an
                ' unset one in CustomerNo_Visible.
                Return LKContactModel.CustomerNo
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerNo_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("CustomerNo", s) = False Then
                Return XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerNo")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A CustomerNo of 0 is treated as unset. With no model the property returns 1,
                    ' so the field shows.
                    If CustomerNo = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SchoolArea is a nullable Guid reference. Only whether it is set affects the view here.
    ''' </summary>
    Public ReadOnly Property SchoolArea() As Nullable(Of Guid) Implements ILKContactViewModel.SchoolArea
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The If expression yields the model's own Nullable. No value gives Nothing, which
                ' hides the field under Notspecified.
                Return If(Not LKContactModel Is Nothing AndAlso LKContactModel.SchoolArea.HasValue, LKContactModel.SchoolArea, Nothing)
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolArea_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("SchoolArea", s) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolArea_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolArea")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If SchoolArea Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CentreArea follows the same pattern as SchoolArea.
    ''' </summary>
    Public ReadOnly Property CentreArea() As Nullable(Of Guid) Implements ILKContactViewModel.CentreArea
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The result equals the model's own Nullable value. Nothing hides the field under
                ' Notspecified.
                Return If(Not LKContactModel Is Nothing AndAlso LKContactModel.CentreArea.HasValue, LKContactModel.CentreArea, Nothing)
            End If
        End Get
    End Property

    Public ReadOnly Property CentreArea_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("CentreArea", s) = False Then
                Return XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property CentreArea_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreArea")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If CentreArea Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' TeacherArea follows the same pattern as SchoolArea.
    ''' </summary>
    Public ReadOnly Property TeacherArea() As Nullable(Of Guid) Implements ILKContactViewModel.TeacherArea
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The result equals the model's own Nullable value. Nothing hides the field under
                ' Notspecified.
                Return If(Not LKContactModel Is Nothing AndAlso LKContactModel.TeacherArea.HasValue, LKContactModel.TeacherArea, Nothing)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherArea_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("TeacherArea", s) = False Then
                Return XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherArea_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherArea")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If TeacherArea Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SchoolName is a separate text field. DisplayName and SortName do not use it.
    ''' </summary>
    Public ReadOnly Property SchoolName() As String Implements ILKContactViewModel.SchoolName
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactModel Is Nothing Then
                Return "(SchoolName Value)"
            Else
                ' Returned as stored. An empty school name hides the field under Notspecified.
                Return LKContactModel.SchoolName
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolName_Label As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("SchoolName", s) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            Else
                Return s
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolName")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If SchoolName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' For an individual, GetDisplayName returns FirstName & " " & LastName. That is at
            ' least " " even when both names are empty, so the ContactName fallback does not apply
            ' to individuals. For a non-individual, GetDisplayName already returns ContactName, so
            ' the fallback yields the same value.
            Dim s As String = GetDisplayName()
            ' Example: an organisation whose ContactName is Nothing gets Nothing from
            ' GetDisplayName. Nothing = "" is True, so ContactName is returned, which is Nothing
            ' again.
            If s = "" Then
                Return ContactName
            Else
                Return s
            End If
        End Get
    End Property

    ''' <summary>
    ''' A plain value with no change event. Bindings to SortName are not told to read again when the
    ''' section changes.
    ''' </summary>
    Public Property SortSection As Integer
        Get
            ' Defaults to 0 until a caller sets it, so SortName starts with "0" for every new view
            ' model.
            Return _SortSection
        End Get
        Set(value As Integer)
            ' The value is stored without any range check. A negative section places a "-" in
            ' front of SortName, and that sorts before any digit.
            _SortSection = value
        End Set
    End Property

#End Region

#Region "Special Functions"

    Public Overrides Function GetAbbrv() As String
        ' Individuals are abbreviated from "FirstName LastName", for example "A B", and
        ' organisations from ContactName.
        If Individual = False Then
            ' With no model, Individual is False, so the abbreviation is built from the
            ' "(ContactName Value)" placeholder.
            Return CoreFunctions.GetAbbreviation(ContactName)
        Else
            ' When both names are empty, GetAbbreviation receives a single space, because the
            ' separator is added regardless.
            Return CoreFunctions.GetAbbreviation(FirstName & " " & LastName)
        End If
    End Function

    ''' <summary>
    ''' Overrides the base method. DisplayName calls it and falls back to ContactName only when the
    ''' result is "".
    ''' </summary>
    Public Overrides Function GetDisplayName() As String
        If Individual = False Then
            Return ContactName
        Else
            ' Example: FirstName "A" with LastName Nothing gives "A " with a trailing space,
            ' because & treats Nothing as "".
            Return FirstName & " " & LastName
        End If
    End Function

    Public ReadOnly Property ContactInfo() As String
        Get
            Dim s As String = ""
            ' Example for an individual with Email "a@x", WorkEmail "b@y", Mobile1 "07" and
            ' LandLine1 "01": the result is "E: b@y M:07 ". A work email replaces the personal one
            ' rather than being added to it. The land line appears only when there is no Mobile1.
            ' Mobile2 and LandLine2 are never included. Note that "E: " has a space after the
            ' colon, while "M:" and "T:" do not.
            If Individual = True Then
                ' A Nothing Email is skipped, because <> "" treats Nothing as an empty string.
                If Email <> "" Then s = "E: " & Email & " "
                If WorkEmail <> "" Then s = "E: " & WorkEmail & " "
                If Mobile1 <> "" Then
                    ' The mobile part ends with a space and the land-line part does not, so the
                    ' text ends in a space when Mobile1 is used, or when only an email is present.
                    s = s & "M:" & Mobile1 & " "
                Else
                    If LandLine1 <> "" Then
                        ' Example: an individual with no emails, no Mobile1 and LandLine1 "01"
                        ' gives "T:01".
                        s = s & "T:" & LandLine1
                    End If
                End If
            Else
                ' A non-individual contact shows only LandLine1, for example "T:01", and never an
                ' email or mobile. With no land line the result is "".
                If LandLine1 <> "" Then
                    ' Because s is still "" at this point, the result is just "T:" followed by the
                    ' number.
                    s = s & "T:" & LandLine1
                End If
            End If
            ' ContactInfo raises no change event. It is worked out afresh from the current model
            ' on every read.
            Return s
        End Get
    End Property

    Public ReadOnly Property SortName() As String
        Get
            ' SortSection is converted to text and placed in front of the name, so sorting
            ' compares strings. For example, section 2 with LastName "B" and FirstName "A" gives
            ' "2BA". Sections of 10 and above sort before section 2 because "1" comes before "2".
            If Individual() Then
                ' Example: section 0, LastName Nothing and FirstName "A" give "0A", because &
                ' treats Nothing as empty. With no model the organisation path gives
                ' "0(ContactName Value)".
                Return SortSection & LastName & FirstName
            Else
                ' Only a Nothing ContactName gets the "(Name not specified)" text. An empty
                ' ContactName sorts under the bare section number.
                If ContactName Is Nothing Then Return SortSection & "(Name not specified)" Else Return SortSection & ContactName
            End If
        End Get
    End Property

#End Region

#Region "Zendevio Properties"

    Public Property ZendevioSignIn As String
        Get
            ' Returns "" until the background load has filled ZendevioContactModel. Reading
            ' ZendevioContactModel here is also what starts that load on first use.
            If Not ZendevioContactModel Is Nothing Then
                ' The sign-in is the Email of the Zendevio contact, not the contact's own Email or
                ' WorkEmail.
                Return ZendevioContactModel.Email
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            ' Writes directly into the Email of the loaded ZendevioContactModel. While that model
            ' is not loaded, the value is not stored. The two events are raised only when
            ' ChangePropertyValue returns True.
            If Not ZendevioContactModel Is Nothing AndAlso ChangePropertyValue(Of String)(ZendevioContactModel.Email, value, "") = True Then
                ' This is raised only after ChangePropertyValue reports a change, so writing the
                ' same text again raises nothing.
                RaisePropertyChanged("ZendevioSignIn")
                RaisePropertyChanged("ZendevioSignIn_Visible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Depends only on the contact having a ZendevioContactID, not on the Zendevio model having
    ''' loaded. The field can therefore show while its value is still "".
    ''' </summary>
    Public ReadOnly Property ZendevioSignIn_Visible() As Boolean
        Get
            ' Reading ZendevioContactID here does not start the Zendevio load. Only the
            ' ZendevioContactModel getter does that.
            Return ZendevioContactID.HasValue
        End Get
    End Property

    Public ReadOnly Property ZendevioSignIn_Label As String
        Get
            ' Fixed English text. It does not go through UserGetLabelDsc or XperiosLanguage,
            ' unlike the field labels above.
            Return "Zendevio Sign In"
        End Get
    End Property

    ''' <summary>
    ''' Uses the same rule as ZendevioSignIn_Visible, so both Zendevio fields appear and disappear
    ''' together.
    ''' </summary>
    Public ReadOnly Property ZendevioName_Visible() As Boolean
        Get
            ' With no model, ZendevioContactID holds the placeholder guid, so this reports True
            ' then as well.
            Return ZendevioContactID.HasValue
        End Get
    End Property

    Public ReadOnly Property ZendevioName_Label As String
        Get
            ' Fixed English text, like ZendevioSignIn_Label, with no user or language override.
            Return "Zendevio Name"
        End Get
    End Property

#End Region

#Region "Special Properties"

    ''' <summary>
    ''' Each contact button appears only for the selected contact, and only when its field would
    ''' itself be visible. The visibility check uses the same user code and empty-value rule as
    ''' Email_Visible. The other three buttons follow the same pattern.
    ''' </summary>
    Public ReadOnly Property EmailButtonVisible() As Boolean
        Get
            If IsContactSelected = True Then
                If Email_Visible() = True Then
                    Return True
                End If
            End If
            ' Reached when the contact is not the selected one, or when Email_Visible is False.
            Return False
        End Get
    End Property

    Public ReadOnly Property WorkEmailButtonVisible() As Boolean
        Get
            If IsContactSelected = True Then
                ' Selection is checked first, so WorkEmail_Visible is read only for the selected
                ' contact.
                If WorkEmail_Visible() = True Then
                    Return True
                End If
            End If
            ' Reached when the contact is not the selected one, or when its work email field is
            ' hidden.
            Return False
        End Get
    End Property

    Public ReadOnly Property Mobile1ButtonVisible() As Boolean
        Get
            If IsContactSelected = True Then
                ' Mobile1_Visible applies the Notspecified emptiness rule, so an empty Mobile1
                ' hides the button.
                If Mobile1_Visible() = True Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property Mobile2ButtonVisible() As Boolean
        Get
            If IsContactSelected = True Then
                ' Mobile2_Visible applies the same rule to Mobile2.
                If Mobile2_Visible() = True Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property IsContactSelected() As Boolean
        Get
            ' Reference comparison: True only when this exact view model is the parent
            ' collection's current item. ParentCollection must be set before this property, or any
            ' *ButtonVisible property, is read.
            If Me.ParentCollection.CurrentLKModel Is Me Then
                ' A different view model that holds the same contact does not count as selected,
                ' because the test compares references, not IDs.
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Backing field, Nothing until a caller assigns the collection. Both AssociationsVisible and
    ''' GetContactsAssociationsListAsync need it.
    ''' </summary>
    Private m_LKContactAssociationViewModelCollection As LKContactAssociationViewModelCollection
    Public Property LKContactAssociationViewModelCollection() As LKContactAssociationViewModelCollection
        Get
            Return m_LKContactAssociationViewModelCollection
        End Get
        Set(value As LKContactAssociationViewModelCollection)
            ' The change is raised only when ChangePropertyValue returns True, so assigning the
            ' same collection again raises nothing.
            If ChangePropertyValue(Of LKContactAssociationViewModelCollection)(m_LKContactAssociationViewModelCollection, value, "") = True Then RaisePropertyChanged("LKContactAssociationViewModelCollection")
        End Set
    End Property

    ''' <summary>
    ''' Starts False, so AssociationsVisible is False until this flag is set.
    ''' </summary>
    Private m_AssociationsLoaded As Boolean
    Public Property AssociationsLoaded() As Boolean
        Get
            Return m_AssociationsLoaded
        End Get
        Set(value As Boolean)
            ' Only AssociationsLoaded is raised here. AssociationsVisible reads this flag but gets
            ' no change event from this setter.
            If ChangePropertyValue(Of Boolean)(m_AssociationsLoaded, value, "") = True Then RaisePropertyChanged("AssociationsLoaded")
        End Set
    End Property

    Public ReadOnly Property AssociationsVisible() As Boolean
        Get
            ' AndAlso stops before the collection is touched while AssociationsLoaded is False.
            ' Once it becomes True, LKContactAssociationViewModelCollection must be set, or
            ' reading VMLK fails.
            Return AssociationsLoaded AndAlso LKContactAssociationViewModelCollection.VMLK.Count > 0
        End Get
    End Property

    Public ReadOnly Property Associations_Label As String
        Get
            ' Unlike the field labels, this has no UserGetLabelDsc override; only the language
            ' string is used.
            Return XperiosLanguage.GetLanguageString("Associations_Label", "Associations")
        End Get
    End Property

    Public ReadOnly Property Add_ToolTip As String
        Get
            ' CType requires ParentCollection to be an LKContactViewModelCollection whose
            ' ParentCommunicationsViewModel is set. Any other parent type makes the cast throw
            ' InvalidCastException. The Email case and any list type not listed here share the
            ' AddContact_ToolTip key.
            Select Case CType(Me.ParentCollection, LKContactViewModelCollection).ParentCommunicationsViewModel.RecipientListType
                ' Recipient list type Email uses the same key and text as the Case Else branch.
                Case Tortenix.Xperios.ViewModels.CommunicationsViewModel.RecipientListTypeEnum.Email
                    Return XperiosLanguage.GetLanguageString("AddContact_ToolTip", "Add Contact to Recipients")
                Case Tortenix.Xperios.ViewModels.CommunicationsViewModel.RecipientListTypeEnum.Cc
                    ' The Cc list has its own key, so it can be translated separately.
                    Return XperiosLanguage.GetLanguageString("AddContactCc_ToolTip", "Add Contact to Cc Recipients")
                Case Tortenix.Xperios.ViewModels.CommunicationsViewModel.RecipientListTypeEnum.BCC
                    ' The BCC list has its own key, so it can be translated separately.
                    Return XperiosLanguage.GetLanguageString("AddContactBcc_ToolTip", "Add Contact to Bcc Recipients")
                Case Else
                    Return XperiosLanguage.GetLanguageString("AddContact_ToolTip", "Add Contact to Recipients")
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Makes sure a contact model is present, fetching it from the server with a new ContactProxy
    ''' only if none is held.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' Loads only when no model is held yet. If a model is already set, the ID argument is
        ' ignored, even when it names a different contact. Use GetLookupItemAsync to replace the
        ' model.
        If LKContactModel Is Nothing Then
            ' A new ContactProxy is created for each call. Nothing is cached between loads.
            Dim SLKModelReply = Await New ContactProxy().ContactLookupItemAsync(ID)
            ' On failure the proxy's reply is converted and returned, and LKContactModel keeps its
            ' current value, which may be Nothing.
            If SLKModelReply.Success = False Then Return SLKModelReply.ToServerReplyContext()
            ' Assigning through the property raises the LKContactModel change event, so bindings
            ' to that property refresh.
            LKContactModel = SLKModelReply.Model
        End If

        ' A fresh ServerReplyContext is returned both after a successful load and when nothing
        ' needed loading. The caller cannot tell these two cases apart from the reply.
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Always asks the server again and replaces LKContactModel on success, unlike
    ''' EnsureItemLoadedAsync. On failure the current model is kept and the converted reply is
    ''' returned.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' Unlike EnsureItemLoadedAsync, there is no guard here, so every call makes a server round
        ' trip.
        Dim SLKModelReply = Await New ContactProxy().ContactLookupItemAsync(ID)
        If SLKModelReply.Success = False Then Return SLKModelReply.ToServerReplyContext()
        ' Assigning through the property raises the LKContactModel change. ZendevioLoaded is not
        ' reset, so the Zendevio details from the earlier contact stay in place.
        LKContactModel = SLKModelReply.Model
        ' A fresh reply context signals success, the same as EnsureItemLoadedAsync.
        Return New ServerReplyContext()
    End Function


    ''' <summary>
    ''' Fetches the linked Zendevio contact for ZendevioContactID. It is private and is started only
    ''' from the ZendevioContactModel getter, at most once per view model because of ZendevioLoaded.
    ''' </summary>
    Private Async Function GetZendevioDetailsAsync() As Task
        ' The flag is set before the first await, so reads of ZendevioContactModel made while the
        ' lookup is still running do not start another one. Nothing in this class sets the flag
        ' back to False. A failed lookup is therefore not retried, and replacing LKContactModel
        ' later does not reload the Zendevio details.
        ZendevioLoaded = True
        Dim SReply As New ServerReplyContext
        Dim SLKModelReply As ServerModelReplyContext(Of ZendevioContactModel)
        ' The ID is checked again inside the task, because LKContactModel can be replaced between
        ' the getter starting the task and this line running.
        If ZendevioContactID.HasValue = True Then
            ' Task.Run starts this method on a thread-pool thread, so the code after this await,
            ' and the change events raised by the setter, may run off the thread that first read
            ' the property.
            SLKModelReply = Await New ZendevioADMgrProxy().GetZendevioContactModelByIDAsync(ZendevioContactID.Value)
            ' On a failed reply the stored model keeps its current value and nothing is reported.
            ' This method runs as a background task that no caller awaits, so the reply is seen
            ' only here.
            If SLKModelReply.Success = True Then
                ' Assigning through the property, not the field, is what raises the Zendevio
                ' change events once the load completes.
                ZendevioContactModel = SLKModelReply.Model
            End If
        End If
    End Function

    Public Async Function GetContactsAssociationsListAsync() As Task
        ' Requires LKContactAssociationViewModelCollection to be set beforehand. Associations are
        ' fetched for this contact's ID, which is the placeholder ID while no model is loaded.
        Dim SReplt = Await LKContactAssociationViewModelCollection.GetContactsAssociationsToContactAsync(Me.ID)
    End Function

    Public Property ZendevioContactModel() As ZendevioContactModel
        Get
            ' Reading this property starts the Zendevio lookup as a background task and returns at
            ' once without waiting for it. The first read therefore gives whatever is already
            ' stored, usually Nothing. The load starts only when the contact has a
            ' ZendevioContactID and ZendevioLoaded is still False. When the load finishes, the
            ' setter raises the change events, and bindings then read the property again.
            If ZendevioContactID.HasValue = True AndAlso ZendevioLoaded = False Then Task.Run(Function() Me.GetZendevioDetailsAsync())
            ' The value returned is whatever the last successful setter call stored. A failed load
            ' leaves it unchanged.
            Return m_ZendevioContactModel
        End Get
        Set(value As ZendevioContactModel)
            ' These events are raised together because ZendevioSignIn and the Zendevio visibility
            ' properties are read from this model. A binding that listened only to
            ' ZendevioContactModel would otherwise keep showing the old sign-in text after the
            ' background load completes.
            If ChangePropertyValue(Of ZendevioContactModel)(m_ZendevioContactModel, value, "") = True Then
                ' Raised first, so listeners to the model itself refresh before the derived
                ' Zendevio properties do.
                RaisePropertyChanged("ZendevioContactModel")
                RaisePropertyChanged("ZendevioSignIn")
                RaisePropertyChanged("ZendevioSignIn_Visible")
                RaisePropertyChanged("ZendevioName")
                RaisePropertyChanged("ZendevioName_Visible")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backing field for ZendevioContactModel. In this class only the property setter writes it, so
    ''' each stored change raises all five events.
    ''' </summary>
    Private m_ZendevioContactModel As ZendevioContactModel

End Class
