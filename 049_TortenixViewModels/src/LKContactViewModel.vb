' Exposes one contact record, held in LKContactModel, as a bindable view model. Each field gets a
' read-only value, a _Label caption and a _Visible flag, and each date field also gets a
' _Formatted string. Values read straight through to the model. In design mode, or before a model
' is assigned, they return fixed placeholders instead, so a designer always has something to
' render. Captions, visibility and date text first ask a per-field hook inherited from the base
' class, keyed by the field name, and fall back to built-in defaults. GetItem loads the record
' through ContactProxy. After that, reading ZendevioContactModel or the fields derived from it
' starts a one-time background lookup of the linked Zendevio profile, and change notifications
' announce its arrival.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels


''' <summary>
''' Almost every member is one of three getter shapes keyed by the same field-name string: value,
''' _Label and _Visible. Adding a field therefore means adding that trio with matching keys. ID,
''' Archive, DisplayName, AbbrvDsc, GetAbbrv and GetDisplayName override base-class members, so the
''' base class can also reach them.
''' </summary>
Public Class LKContactViewModel
    Inherits Core.ViewModels.LKBaseViewModel
    Implements ILKContactViewModel


    ''' <summary>
    ''' This is the only source for every value getter in the class. While it is Nothing, each
    ''' getter returns its design-time placeholder; for example, ContactName returns "(ContactName
    ''' Value)" and Individual returns False. GetItem assigns it, and so can any caller through the
    ''' interface.
    ''' </summary>
    Public Property LKContactModel As LKContactModel Implements ILKContactViewModel.LKContactModel
    ' ------------------------------------------- Default properties --------------------------------------------
    Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first, so the designer never reads the model even when one is
            ' assigned. The same two-part guard opens every model-backed value getter below.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                ' The value is parsed from a literal on each read, so design mode and a missing
                ' model give the same fixed ID.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKContactModel.ID
            End If
        End Get
    End Property
    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property ContactID_Label As String
        Get
            Dim sDsc As String = ""
            ' This is a two-step caption lookup. UserGetLabelDsc may supply a per-user caption
            ' through sDsc. Only when it returns False does GetTextString run, with the key
            ' "ContactID" and the English default "Contact ID". Every _Label property except the
            ' two Zendevio captions follows this pattern, with the property's field name as key.
            If UserGetLabelDsc("ContactID", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("ContactID", "Contact ID")
            Return sDsc
        End Get
    End Property

    ReadOnly Property ContactID_Visible As Boolean
        Get
            ' UserCodeCheckVisibility returns one of three modes for the key. False_ and True_
            ' force the result. TrueIfSet shows the field only when it holds a value, but there is
            ' no unset test for this Guid, so here it behaves like True_.
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    Return True
                ' Nothing converted to Boolean is False, so a mode outside the three listed hides
                ' the field. The same applies in each Select-based _Visible property below.
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property ContactName As String Implements ILKContactViewModel.ContactName
        Get
            ' With a model, the stored value passes through unchanged, including Nothing. Without
            ' one, a bracketed placeholder is returned, so this getter gives non-empty text in
            ' design mode.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(ContactName Value)"
            Else
                Return LKContactModel.ContactName
            End If
        End Get
    End Property

    ReadOnly Property ContactName_Label As String
        Get
            Dim sDsc As String = ""
            ' The key is the property name and the default is the spaced English form; the same
            ' split is used for every label below.
            If UserGetLabelDsc("ContactName", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            Return sDsc
        End Get
    End Property

    ReadOnly Property ContactName_Visible As Boolean
        Get
            ' Under TrueIfSet, ContactName hides when Nothing or "", because VB string equality
            ' treats Nothing as an empty string. Any non-empty name shows it, including the design
            ' placeholder.
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If ContactName = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property Individual As Boolean Implements ILKContactViewModel.Individual
        Get
            ' A Boolean has no placeholder text, so design mode and a missing model both report
            ' False. That sends ContactInfo, SortName, GetAbbrv and GetDisplayName down their
            ' non-individual branch.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return False
            Else
                Return LKContactModel.Individual
            End If
        End Get
    End Property

    ReadOnly Property Individual_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Individual", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Individual", "Individual")
            Return sDsc
        End Get
    End Property

    ReadOnly Property Individual_Visible As Boolean
        Get
            ' A Boolean is always present, so TrueIfSet shows Individual just like True_, even
            ' when its value is False.
            Select Case UserCodeCheckVisibility("Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property Title As String Implements ILKContactViewModel.Title
        Get
            ' Title is used only by its own visibility test; no derived property in this class
            ' reads it.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(Title Value)"
            Else
                Return LKContactModel.Title
            End If
        End Get
    End Property

    ReadOnly Property Title_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Title", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Title", "Title")
            Return sDsc
        End Get
    End Property

    ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    ' Only an exact "" or Nothing counts as unset. A title of spaces is treated as
                    ' set and shown; the string _Visible tests below follow the same rule.
                    If Title = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property FirstName As String Implements ILKContactViewModel.FirstName
        Get
            ' When Individual is True, GetDisplayName, GetAbbrv and SortName combine FirstName
            ' with LastName.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                Return LKContactModel.FirstName
            End If
        End Get
    End Property

    ReadOnly Property FirstName_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("FirstName", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return sDsc
        End Get
    End Property

    ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    ' Hidden under TrueIfSet when FirstName is empty or Nothing, shown for any
                    ' other text.
                    If FirstName = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property MiddleName As String Implements ILKContactViewModel.MiddleName
        Get
            ' MiddleName appears as its own field but takes no part in the display name,
            ' abbreviation or sort name.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(MiddleName Value)"
            Else
                Return LKContactModel.MiddleName
            End If
        End Get
    End Property

    ReadOnly Property MiddleName_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("MiddleName", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
            Return sDsc
        End Get
    End Property

    ReadOnly Property MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If MiddleName = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property LastName As String Implements ILKContactViewModel.LastName
        Get
            ' For individuals, LastName comes first in SortName, ahead of FirstName.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(LastName Value)"
            Else
                Return LKContactModel.LastName
            End If
        End Get
    End Property

    ReadOnly Property LastName_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("LastName", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return sDsc
        End Get
    End Property

    ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    ' A missing last name hides this field under TrueIfSet, but GetDisplayName
                    ' still produces "First " with the trailing space.
                    If LastName = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property KnownAs As String Implements ILKContactViewModel.KnownAs
        Get
            ' KnownAs is exposed on its own; DisplayName and SortName do not use it.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(KnownAs Value)"
            Else
                Return LKContactModel.KnownAs
            End If
        End Get
    End Property

    ReadOnly Property KnownAs_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("KnownAs", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("KnownAs", "Known As")
            Return sDsc
        End Get
    End Property

    ReadOnly Property KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If KnownAs = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property Email As String Implements ILKContactViewModel.Email
        Get
            ' ContactInfo reads this for individuals only. If WorkEmail is also set, WorkEmail
            ' replaces it there.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(Email Value)"
            Else
                Return LKContactModel.Email
            End If
        End Get
    End Property

    ReadOnly Property Email_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Email", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Email", "Email")
            Return sDsc
        End Get
    End Property

    ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If Email = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property WorkEmail As String Implements ILKContactViewModel.WorkEmail
        Get
            ' In ContactInfo this is assigned after Email, so its text is the one kept when both
            ' are present.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(WorkEmail Value)"
            Else
                Return LKContactModel.WorkEmail
            End If
        End Get
    End Property

    ReadOnly Property WorkEmail_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("WorkEmail", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            Return sDsc
        End Get
    End Property

    ReadOnly Property WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If WorkEmail = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property WebSiteURL As String Implements ILKContactViewModel.WebSiteURL
        Get
            ' The URL is passed through as stored text; nothing here checks its form.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(WebSiteURL Value)"
            Else
                Return LKContactModel.WebSiteURL
            End If
        End Get
    End Property

    ReadOnly Property WebSiteURL_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("WebSiteURL", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
            Return sDsc
        End Get
    End Property

    ReadOnly Property WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If WebSiteURL = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property LandLine1 As String Implements ILKContactViewModel.LandLine1
        Get
            ' ContactInfo uses LandLine1 for individuals without a Mobile1, and for every
            ' non-individual.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(LandLine1 Value)"
            Else
                Return LKContactModel.LandLine1
            End If
        End Get
    End Property

    ReadOnly Property LandLine1_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("LandLine1", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            Return sDsc
        End Get
    End Property

    ReadOnly Property LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If LandLine1 = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property LandLine2 As String Implements ILKContactViewModel.LandLine2
        Get
            ' LandLine2 is shown as a field but is not included in ContactInfo.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(LandLine2 Value)"
            Else
                Return LKContactModel.LandLine2
            End If
        End Get
    End Property

    ReadOnly Property LandLine2_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("LandLine2", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
            Return sDsc
        End Get
    End Property

    ReadOnly Property LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If LandLine2 = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property Mobile1 As String Implements ILKContactViewModel.Mobile1
        Get
            ' For individuals, ContactInfo prefers Mobile1 over LandLine1 and includes only one of
            ' the two.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(Mobile1 Value)"
            Else
                Return LKContactModel.Mobile1
            End If
        End Get
    End Property

    ReadOnly Property Mobile1_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Mobile1", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return sDsc
        End Get
    End Property

    ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If Mobile1 = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property Mobile2 As String Implements ILKContactViewModel.Mobile2
        Get
            ' Mobile2 does not appear in ContactInfo; it reaches the UI only through its own
            ' field.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(Mobile2 Value)"
            Else
                Return LKContactModel.Mobile2
            End If
        End Get
    End Property

    ReadOnly Property Mobile2_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Mobile2", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
            Return sDsc
        End Get
    End Property

    ReadOnly Property Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If Mobile2 = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property AddressLine1 As String Implements ILKContactViewModel.AddressLine1
        Get
            ' AddressLine1 and the address fields after it are plain pass-through strings; no
            ' derived property here combines them.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(AddressLine1 Value)"
            Else
                Return LKContactModel.AddressLine1
            End If
        End Get
    End Property

    ReadOnly Property AddressLine1_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("AddressLine1", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Return sDsc
        End Get
    End Property

    ReadOnly Property AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If AddressLine1 = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property AddressLine2 As String Implements ILKContactViewModel.AddressLine2
        Get
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(AddressLine2 Value)"
            Else
                Return LKContactModel.AddressLine2
            End If
        End Get
    End Property

    ReadOnly Property AddressLine2_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("AddressLine2", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Return sDsc
        End Get
    End Property

    ReadOnly Property AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If AddressLine2 = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property Town As String Implements ILKContactViewModel.Town
        Get
            ' Town follows the same pass-through and placeholder rules as the address lines.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(Town Value)"
            Else
                Return LKContactModel.Town
            End If
        End Get
    End Property

    ReadOnly Property Town_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Town", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Town", "Town")
            Return sDsc
        End Get
    End Property

    ReadOnly Property Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If Town = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property County As String Implements ILKContactViewModel.County
        Get
            ' County behaves like Town: the stored string, or a bracketed placeholder.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(County Value)"
            Else
                Return LKContactModel.County
            End If
        End Get
    End Property

    ReadOnly Property County_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("County", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("County", "County")
            Return sDsc
        End Get
    End Property

    ReadOnly Property County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("County")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If County = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property PostCode As String Implements ILKContactViewModel.PostCode
        Get
            ' PostCode is passed through as stored, with no reformatting.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(PostCode Value)"
            Else
                Return LKContactModel.PostCode
            End If
        End Get
    End Property

    ReadOnly Property PostCode_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("PostCode", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return sDsc
        End Get
    End Property

    ReadOnly Property PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If PostCode = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property CountryCode As String Implements ILKContactViewModel.CountryCode
        Get
            ' CountryCode is returned as stored text; this class does no lookup or validation on
            ' it.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(CountryCode Value)"
            Else
                Return LKContactModel.CountryCode
            End If
        End Get
    End Property

    ReadOnly Property CountryCode_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("CountryCode", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            Return sDsc
        End Get
    End Property

    ReadOnly Property CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If CountryCode = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property CreatedDate As Date Implements ILKContactViewModel.CreatedDate
        Get
            ' A plain Date cannot be Nothing, so the placeholder is a fixed date. CDate converts
            ' it from a literal string using the current culture's parsing rules.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                Return LKContactModel.CreatedDate
            End If
        End Get
    End Property

    ReadOnly Property CreatedDate_Formatted As String
        Get
            Dim sValue As String = ""
            ' A string from UserGetFormattedValue takes precedence. Otherwise the pattern gives a
            ' two-digit day, the month abbreviation of the current UI culture and a two-digit
            ' year, joined by hyphens.
            If UserGetFormattedValue("CreatedDate", sValue) = False Then sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CreatedDate)
            Return sValue
        End Get
    End Property

    ReadOnly Property CreatedDate_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("CreatedDate", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
            Return sDsc
        End Get
    End Property

    ReadOnly Property CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    ' A plain Date has no Nothing, so Date.MinValue, the default of an unassigned
                    ' Date, is the unset marker. The design placeholder is later than that, so it
                    ' always shows.
                    If CreatedDate = Date.MinValue Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property ActiveToDate As Date? Implements ILKContactViewModel.ActiveToDate
        Get
            ' The placeholder is non-null, so in design mode all three ActiveToDate members act as
            ' if a date is set.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                ' Both branches return the stored value. A Nothing date stays Nothing, so
                ' _Formatted and _Visible can tell a missing date from a set one.
                If LKContactModel.ActiveToDate Is Nothing Then
                    Return Nothing
                Else
                    Return LKContactModel.ActiveToDate
                End If
            End If
        End Get
    End Property

    ReadOnly Property ActiveToDate_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("ActiveToDate", sValue) = False Then
                ' The empty branch leaves sValue as "", so a missing date binds as blank text
                ' rather than as a formatted default.
                If ActiveToDate Is Nothing Then
                Else
                    ' The Date? is boxed as its underlying Date, so the same dd-MMM-yy pattern
                    ' applies as for CreatedDate.
                    sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActiveToDate)
                End If
            End If
            Return sValue
        End Get
    End Property

    ReadOnly Property ActiveToDate_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ActiveToDate", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
            Return sDsc
        End Get
    End Property

    ReadOnly Property ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    ' For a nullable date, the unset test is Is Nothing; Date.MinValue is not
                    ' checked here.
                    If ActiveToDate Is Nothing Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property ContactCategory As Integer Implements ILKContactViewModel.ContactCategory
        Get
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                ' The design value is 1 rather than 0, so the category stays visible under
                ' TrueIfSet in design mode.
                Return 1
            Else
                Return LKContactModel.ContactCategory
            End If
        End Get
    End Property

    ReadOnly Property ContactCategory_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ContactCategory", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            Return sDsc
        End Get
    End Property

    ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    ' For an Integer, Nothing is 0. A category of 0 counts as unset and is hidden
                    ' under TrueIfSet; any other value, negative ones included, shows.
                    If ContactCategory = Nothing Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property Notes As String Implements ILKContactViewModel.Notes
        Get
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                ' Notes are passed through as one string with the usual placeholder.
                Return "(Notes Value)"
            Else
                Return LKContactModel.Notes
            End If
        End Get
    End Property

    ReadOnly Property Notes_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Notes", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Notes", "Notes")
            Return sDsc
        End Get
    End Property

    ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If Notes = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property ZendevioContactID As Guid? Implements ILKContactViewModel.ZendevioContactID
        Get
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A null link passes through as Nothing. With no model, or in design mode, a
                ' non-null placeholder is returned, so the Zendevio visibility flags read
                ' True.
                If LKContactModel.ZendevioContactID Is Nothing Then
                    Return Nothing
                Else
                    Return LKContactModel.ZendevioContactID
                End If
            End If
        End Get
    End Property

    ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim sDsc As String = ""
            ' The English default "Zendevio Contact ID" applies only when neither UserGetLabelDsc
            ' nor the text lookup provides a caption.
            If UserGetLabelDsc("ZendevioContactID", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return sDsc
        End Get
    End Property

    ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    ' ZendevioSignIn_Visible and ZendevioName_Visible also key off this nullable
                    ' ID, but they bypass UserCodeCheckVisibility.
                    If ZendevioContactID Is Nothing Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property BusinessType As Guid? Implements ILKContactViewModel.BusinessType
        Get
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                ' As with ZendevioContactID, design mode and a missing model return a non-null
                ' placeholder, so BusinessType_Visible shows under TrueIfSet.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKContactModel.BusinessType Is Nothing Then
                    Return Nothing
                Else
                    Return LKContactModel.BusinessType
                End If
            End If
        End Get
    End Property

    ReadOnly Property BusinessType_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("BusinessType", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
            Return sDsc
        End Get
    End Property

    ReadOnly Property BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    ' Only a missing Guid? hides the business type; any stored Guid, whatever its
                    ' value, shows it.
                    If BusinessType Is Nothing Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property Longitude As Single Implements ILKContactViewModel.Longitude
        Get
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                ' The design value 1 rather than 0 keeps the coordinate visible under TrueIfSet in
                ' design mode.
                Return 1
            Else
                Return LKContactModel.Longitude
            End If
        End Get
    End Property

    ReadOnly Property Longitude_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Longitude", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Longitude", "Longitude")
            Return sDsc
        End Get
    End Property

    ReadOnly Property Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    ' Nothing for a Single is 0.0. A longitude of exactly zero is therefore
                    ' treated as unset and hidden under TrueIfSet, while a value such as 0.5
                    ' shows.
                    If Longitude = Nothing Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property Latitude As Single Implements ILKContactViewModel.Latitude
        Get
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                ' Same design value as Longitude, for the same visibility reason.
                Return 1
            Else
                Return LKContactModel.Latitude
            End If
        End Get
    End Property

    ReadOnly Property Latitude_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Latitude", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Latitude", "Latitude")
            Return sDsc
        End Get
    End Property

    ReadOnly Property Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    ' As with Longitude, exactly 0.0 hides the latitude under TrueIfSet.
                    If Latitude = Nothing Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property BlockAllCommunication As Boolean Implements ILKContactViewModel.BlockAllCommunication
        Get
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                ' This is only the stored flag. Nothing in this class consults it before building
                ' ContactInfo or other text.
                Return False
            Else
                Return LKContactModel.BlockAllCommunication
            End If
        End Get
    End Property

    ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("BlockAllCommunication", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return sDsc
        End Get
    End Property

    ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    ' The flag is always present, so TrueIfSet shows it like True_.
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property Tags As String Implements ILKContactViewModel.Tags
        Get
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return "(Tags Value)"
            Else
                ' Tags are kept as a single string; this class neither splits nor parses it.
                Return LKContactModel.Tags
            End If
        End Get
    End Property

    ReadOnly Property Tags_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Tags", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Tags", "Tags")
            Return sDsc
        End Get
    End Property

    ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If Tags = "" Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    Overrides ReadOnly Property Archive As Boolean
        Get
            ' This overrides the base Archive, so base-class code reading Archive sees the model's
            ' flag, or False without a model.
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                Return False
            Else
                Return LKContactModel.Archive
            End If
        End Get
    End Property

    ReadOnly Property Archive_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("Archive", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return sDsc
        End Get
    End Property

    ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    ' As for the other Booleans, TrueIfSet shows the archive flag whether it is
                    ' True or False.
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property ArchivedDate As Date? Implements ILKContactViewModel.ArchivedDate
        Get
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                ' The design placeholder is non-null, so the archived date is formatted and
                ' visible in design mode.
                Return CDate("01-Jan-2000")
            Else
                If LKContactModel.ArchivedDate Is Nothing Then
                    Return Nothing
                Else
                    Return LKContactModel.ArchivedDate
                End If
            End If
        End Get
    End Property

    ReadOnly Property ArchivedDate_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("ArchivedDate", sValue) = False Then
                ' With no archived date, sValue stays "", so the bound text is blank.
                If ArchivedDate Is Nothing Then
                Else
                    sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ArchivedDate)
                End If
            End If
            Return sValue
        End Get
    End Property

    ReadOnly Property ArchivedDate_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("ArchivedDate", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
            Return sDsc
        End Get
    End Property

    ReadOnly Property ArchivedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If ArchivedDate Is Nothing Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    ReadOnly Property AnonymisedDate As Date? Implements ILKContactViewModel.AnonymisedDate
        Get
            If Bootstrapper.isDesignMode = True OrElse LKContactModel Is Nothing Then
                ' Same placeholder rule as ArchivedDate: non-null in design mode, passed through
                ' otherwise.
                Return CDate("01-Jan-2000")
            Else
                If LKContactModel.AnonymisedDate Is Nothing Then
                    Return Nothing
                Else
                    Return LKContactModel.AnonymisedDate
                End If
            End If
        End Get
    End Property

    ReadOnly Property AnonymisedDate_Formatted As String
        Get
            Dim sValue As String = ""
            If UserGetFormattedValue("AnonymisedDate", sValue) = False Then
                ' A missing anonymised date leaves the text empty; a set one uses the dd-MMM-yy
                ' pattern under the UI culture.
                If AnonymisedDate Is Nothing Then
                Else
                    sValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AnonymisedDate)
                End If
            End If
            Return sValue
        End Get
    End Property

    ReadOnly Property AnonymisedDate_Label As String
        Get
            Dim sDsc As String = ""
            If UserGetLabelDsc("AnonymisedDate", sDsc) = False Then sDsc = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
            Return sDsc
        End Get
    End Property

    ReadOnly Property AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueIfSet
                    If AnonymisedDate Is Nothing Then Return False
                    Return True
                Case Else
                    ' Not Implemented Code
                    Return Nothing
            End Select
        End Get
    End Property

    ' ------------------------------------------- Contacts View Model properties --------------------------------------------
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' GetAbbrv is tried first. The DisplayName-based fallback runs only when GetAbbrv
            ' returns "" or Nothing, which with this class's GetAbbrv depends on what
            ' GetAbbreviation returns.
            Dim sName As String = GetAbbrv()
            If sName = "" Then sName = Core.CoreFunctions.GetAbbreviation(DisplayName)
            Return sName
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' With this class's GetDisplayName, an individual always yields at least " ". The
            ' ContactName fallback is therefore reached only for a non-individual with an empty or
            ' Nothing ContactName, and then returns that same empty value.
            Dim sName As String = GetDisplayName()
            If sName = "" Then sName = ContactName
            Return sName
        End Get
    End Property
    ' ------------------------------------------- Extended Properties --------------------------------------------
    Public ReadOnly Property ContactInfo As String
        Get
            ' This builds one short line of contact details. Trace: an individual with Email E1,
            ' WorkEmail W1 and Mobile1 M1 gives "E: W1 M:M1 ". With only Email E1 and LandLine1
            ' L1, it gives "E: E1 T:L1".
            Dim sInfo As String = ""
            If [Individual] = True Then
                ' Each email line assigns rather than appends, so when both emails are set the
                ' WorkEmail text replaces the Email text.
                If Email <> "" Then sInfo = "E: " & Email & " "
                If WorkEmail <> "" Then sInfo = "E: " & WorkEmail & " "
                ' Only one phone number is added, Mobile1 in preference to LandLine1. The "M:" and
                ' "T:" prefixes have no space after the colon, unlike "E: ".
                If Mobile1 <> "" Then
                    sInfo = sInfo & "M:" & Mobile1 & " "
                ElseIf LandLine1 <> "" Then
                    sInfo = sInfo & "T:" & LandLine1
                End If
            Else
                ' Non-individuals get only the land line, with no email or mobile. Without a land
                ' line, the result is "".
                If LandLine1 <> "" Then sInfo = sInfo & "T:" & LandLine1
            End If
            Return sInfo
        End Get
    End Property
    ' ------------------------------------------- Extended Properties --------------------------------------------
    Public ReadOnly Property SortName As String
        Get
            ' The parts are joined with no separator; for example, LastName "Ng" and FirstName
            ' "Al" give "NgAl".
            If [Individual] = True Then
                Return LastName & FirstName
            Else
                ' Only Nothing gets the placeholder. An empty ContactName is returned as "",
                ' unlike the = "" tests used elsewhere, which treat both alike.
                If ContactName Is Nothing Then
                    Return "(Name not specified)"
                Else
                    Return ContactName
                End If
            End If
        End Get
    End Property
    ' ------------------------------------------- Extended Properties --------------------------------------------

    Dim ZendevioLoaded As Boolean = False '' to make SURE that you look up item only once.

    ''' <summary>
    ''' This holds the linked Zendevio profile. Its getter starts the lazy load and its setter
    ''' broadcasts changes, so the background fetch can update the UI.
    ''' </summary>
    Public Property ZendevioContactModel As ZendevioContactModel
        Get
            ' Both conditions gate the lookup. With no record or no linked ID, the getter only
            ' returns the backing field, which stays Nothing unless the setter is called directly.
            If LKContactModel IsNot Nothing AndAlso ZendevioContactID IsNot Nothing Then
                ' The lookup starts in the background and this getter returns at once with the
                ' model it already holds. That model is Nothing until the fetch completes.
                ' When the fetch completes, the setter's change notifications make bindings
                ' read the loaded profile. Once LKContactModel is loaded, reading ZendevioSignIn
                ' or ZendevioName is enough to start the lookup.
                If ZendevioLoaded = False Then Task.Run(Async Function()
                                                            ' GetZendevioDetails sets ZendevioLoaded at its
                                                            ' start, so later reads do not queue another fetch.
                                                            ' The task returned by Task.Run is neither kept nor
                                                            ' awaited here.
                                                            Await GetZendevioDetails()
                                                        End Function)
            End If
            Return m_ZendevioContactModel
        End Get
        Set(value As ZendevioContactModel)
            ' ZendevioSignIn, ZendevioName and their visibility flags are all derived from
            ' this model, so each one is re-announced when it changes. A new property derived
            ' from the model must be added to this list.
            If ChangePropertyValue(m_ZendevioContactModel, value, "") Then
                RaisePropertyChanged("ZendevioContactModel")
                RaisePropertyChanged("ZendevioSignIn")
                RaisePropertyChanged("ZendevioSignIn_Visible")
                RaisePropertyChanged("ZendevioName")
                RaisePropertyChanged("ZendevioName_Visible")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is the backing store for ZendevioContactModel. Only ChangePropertyValue in the setter
    ''' assigns it.
    ''' </summary>
    Dim m_ZendevioContactModel As ZendevioContactModel

    Public Property ZendevioSignIn As String
        Get
            ' Returns "" until the profile arrives, then the profile's EmailSignIn as stored.
            If ZendevioContactModel Is Nothing Then
                Return ""
            Else
                Return ZendevioContactModel.EmailSignIn
            End If
        End Get
        Set(value As String)
            ' Nothing is written until the profile has loaded. Reading ZendevioContactModel
            ' here can also start the background lookup.
            If ZendevioContactModel IsNot Nothing AndAlso ChangePropertyValue(ZendevioContactModel.EmailSignIn, value, "") Then
                ' Only the sign-in and its visibility flag are re-announced here; the profile
                ' object itself is the same instance.
                RaisePropertyChanged("ZendevioSignIn")
                RaisePropertyChanged("ZendevioSignIn_Visible")
            End If
        End Set
    End Property
    ReadOnly Property ZendevioSignIn_Visible As Boolean
        Get
            ' This depends only on a linked ID, not on the lookup result. The sign-in field
            ' therefore appears, blank, while the fetch is in progress or if it fails.
            If ZendevioContactID Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ReadOnly Property ZendevioSignIn_Label As String
        Get
            ' This caption is fixed and does not go through UserGetLabelDsc or GetTextString,
            ' so per-field label overrides and text lookup do not apply to it. The same holds
            ' for ZendevioName_Label.
            Return "Zendevio Sign In"
        End Get
    End Property


    Public Property ZendevioName As String
        Get
            If ZendevioContactModel Is Nothing Then
                Return ""
            Else
                ' The "@" prefix is added only on read; the setter stores the value exactly as
                ' given. A loaded name "abc" reads as "@abc".
                Return "@" & ZendevioContactModel.ZendevioName
            End If
        End Get
        Set(value As String)
            ' Like the sign-in setter, nothing is written until the profile has loaded.
            If ZendevioContactModel IsNot Nothing AndAlso ChangePropertyValue(ZendevioContactModel.ZendevioName, value, "") Then
                ' As in the sign-in setter, only the name and its visibility flag are
                ' re-announced.
                RaisePropertyChanged("ZendevioName")
                RaisePropertyChanged("ZendevioName_Visible")
            End If
        End Set
    End Property
    ReadOnly Property ZendevioName_Visible As Boolean
        Get
            ' Same rule as ZendevioSignIn_Visible: shown whenever an ID is linked, loaded or
            ' not.
            If ZendevioContactID Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ReadOnly Property ZendevioName_Label As String
        Get
            Return "Zendevio Name"
        End Get
    End Property

    ''' <summary>
    ''' Fetches the profile for ZendevioContactID through ZendevioADProxy. The result is assigned
    ''' through the ZendevioContactModel setter rather than the backing field, so the change
    ''' notifications fire.
    ''' </summary>
    Private Async Function GetZendevioDetails() As Task
        ' The flag is set before any await and is never reset. After a failed reply or an
        ' exception, this instance keeps no profile, and later reads do not retry.
        ZendevioLoaded = True
        Dim xCtx As New ServerReplyContext
        ' The ID is re-read inside the task, and its Value is taken only after this check.
        If ZendevioContactID IsNot Nothing Then
            Dim myZendevioProxy As New ZendevioADProxy
            Dim xRpy = Await myZendevioProxy.GetUserByIDAsync(ZendevioContactID.Value, ZendevioEnums.ZendevioContactReadEnum.ReadZendevioContact)
            ' An unsuccessful reply is dropped without any report; the profile keeps its previous
            ' value.
            If xRpy.Success Then
                ' This runs on the thread-pool thread carrying the task, so the setter's change
                ' notifications are raised from that thread too.
                ZendevioContactModel = xRpy.Model
            End If
        End If
    End Function

    ' ------------------------------------------- Get Item --------------------------------------------
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        ' A new ContactProxy is created for each call, and the ID selects the contact to load.
        Dim myProxy As New ContactProxy()
        Dim xRpy = Await myProxy.ContactLookupItemAsync(ID, False)
        ' On failure, the proxy's reply is converted and returned, and LKContactModel keeps its
        ' previous value, so a failed load does not clear the current record.
        If xRpy.Success = False Then Return xRpy.ToServerReplyContext
        '-------------------------------
        LKContactModel = xRpy.Model


        ' On success a new ServerReplyContext is returned rather than the proxy's reply.
        ' LKContactModel is an auto-property and raises no change notification, so nothing
        ' here re-announces the field properties. ZendevioLoaded and m_ZendevioContactModel
        ' are left as they were.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Individuals are abbreviated from "First Last", so an empty first name passes a leading space
    ''' to GetAbbreviation. Non-individuals use ContactName.
    ''' </summary>
    Public Overrides Function GetAbbrv() As String
        If [Individual] = True Then
            Return Core.CoreFunctions.GetAbbreviation(FirstName & " " & LastName)
        Else
            Return Core.CoreFunctions.GetAbbreviation(ContactName)
        End If
    End Function
    ''' <summary>
    ''' For example, FirstName "Al" and LastName "Ng" give "Al Ng". Non-individuals get ContactName
    ''' as stored, possibly Nothing, which DisplayName then handles.
    ''' </summary>
    Public Overrides Function GetDisplayName() As String
        If [Individual] = True Then
            Return FirstName & " " & LastName
        Else
            Return ContactName
        End If
    End Function
End Class
