' Exposes the venue contact of an activity plan as read-only values for binding, each paired with
' a caption property and most with a visibility flag. VenueID_ContactLK is the hub: reading it
' while VenueID names a contact that is not loaded starts a background lookup, and every VenueID_*
' value property reads through it, so those values are Nothing until a lookup reply has been
' assigned. Caption properties first ask UserGetLabelDsc and otherwise fall back to
' EnsembleViewModel.GetTextString with a key and an English default. Visibility properties ask
' UserCodeCheckVisibility. When the answer is Check, they hide an empty value only in list view.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.Linq.Expressions
Imports System.ComponentModel.DataAnnotations

Partial Public Class ActivityPlanViewModel
  Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

  ''' <summary>
  ''' Visibility of the Debtor_Archive field, decided by UserCodeCheckVisibility; unlike the venue
  ''' fields below it reads no value, so it needs no loaded contact.
  ''' </summary>
  Public ReadOnly Property Debtor_Archive_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("Debtor_Archive")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        ' In Check mode both view-mode branches set result to True, so the flag is True whether or
        ' not ViewMode is ListView.
        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            result = True
          Else
            result = True
          End If
          Return result

        ' Any CheckVisibilityEnum value other than the three handled above hides the field.
        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Lazily loaded lookup of the contact that VenueID points to; the getter may start a load, and
  ''' the setter keeps VenueID in step with the item it is given.
  ''' </summary>
  Public Overloads Property VenueID_ContactLK As LKContactViewModel
    Get
      ' A load starts only when VenueID has a value and the cached item is missing or belongs to
      ' another ID. Example: VenueID = 42 and the cache holds ID 17, so a lookup for 42 starts;
      ' with the cache at 42 nothing happens. Until a reply is stored the condition stays true, so
      ' each read before then starts its own lookup.
      If VenueID IsNot Nothing AndAlso (m_VenueID_ContactLK Is Nothing OrElse m_VenueID_ContactLK.ID <> VenueID) Then
        ' The task is not awaited, so this getter returns the current field at once, which may be
        ' Nothing or the previous contact, and the new item arrives later on a thread-pool thread.
        Task.Run(Async Function()
                   'Need to run this async 
                   'because the parent will call its ChildChanged and attempt to update its CHildCollections
                   'which will use LINQ to find the child and this will cause the "already being enumerated error"
                   Dim reply = Await New Tortenix.DataProxy.ContactProxy().ContactLookupItemAsync(VenueID.Value, False)
                   ' The result goes through the property setter rather than the field, so the
                   ' setter's VenueID comparison runs. A failed reply leaves the cache unchanged,
                   ' and the next read of the getter tries again.
                   If reply.Success Then VenueID_ContactLK = New LKContactViewModel With {.LKContactModel = reply.Model}
                 End Function)

      End If
      ' Returns whatever is cached at this moment, not the result of any lookup started just
      ' above.
      Return m_VenueID_ContactLK
    End Get
    Set(ByVal value As LKContactViewModel)
      ' The field is stored first, even when value is Nothing. A Nothing value clears the cache
      ' but leaves VenueID as it was.
      m_VenueID_ContactLK = value
      ' VenueID is only rewritten when the new item's ID differs from it or VenueID is empty. An
      ' item whose ID equals VenueID, such as one loaded by the getter for that ID, changes
      ' nothing else and marks nothing modified.
      If m_VenueID_ContactLK IsNot Nothing AndAlso (Me.VenueID Is Nothing OrElse Me.VenueID <> m_VenueID_ContactLK.ID) Then
        Me.VenueID = m_VenueID_ContactLK.ID
        ' An attached item reports the change on its ParentCollection; a detached one flags
        ' itself. Only one of the two Modified flags is set per change.
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Display name of the venue contact. It is Nothing while no lookup item is cached.
  ''' </summary>
  Public ReadOnly Property VenueID_DisplayName As String
    Get
      ' Design mode gets a fixed placeholder and never reaches the getter that could start a
      ' lookup.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      ' Reading VenueID_ContactLK here can itself start the background load, so a Nothing result
      ' may be followed later by a real name.
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.DisplayName
    End Get

  End Property

  ''' <summary>
  ''' Contact name of the venue, read from the cached lookup item, with the same design-mode and
  ''' Nothing rules as VenueID_DisplayName.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property VenueID_ContactName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.ContactName
    End Get

  End Property

  ''' <summary>
  ''' Caption for the contact name. UserGetLabelDsc is tried first; when it returns False the text
  ''' comes from GetTextString using the "ContactName" key with "Contact Name" as the default.
  ''' </summary>
  Public ReadOnly Property VenueID_ContactName_Label As String
    Get
      Dim result As String = ""
      ' When UserGetLabelDsc returns True, the property returns whatever result holds after the
      ' call instead of the lookup text.
      If Not UserGetLabelDsc("VenueID_ContactName", result) Then
        result = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
      End If
      Return result

    End Get
  End Property

  ''' <summary>
  ''' Visibility of the contact name: Invisible and Visible decide directly, and Check depends on
  ''' view mode and on whether the name has a value.
  ''' </summary>
  Public ReadOnly Property VenueID_ContactName_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_ContactName")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' The VB = operator treats Nothing as equal to "". So a contact that is not loaded yet
            ' also hides the name in list view. Example: VenueID_ContactName is Nothing in
            ' ListView, so the result is False; in any other view mode it is True.
            If VenueID_ContactName = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        ' Any unhandled CheckVisibilityEnum value hides the contact name.
        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Individual flag of the venue contact. Being Boolean, it reports False both in design mode and
  ''' while no lookup item is cached, so False cannot tell "not individual" from "not loaded".
  ''' </summary>
  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property VenueID_Individual As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If VenueID_ContactLK Is Nothing Then Return False
      Return VenueID_ContactLK.Individual
    End Get

  End Property

  Public ReadOnly Property VenueID_Individual_Label As String
    Get
      Dim result As String = ""
      ' Falls back to GetTextString with the key "Individual" when UserGetLabelDsc returns False.
      If Not UserGetLabelDsc("VenueID_Individual", result) Then
        result = EnsembleViewModel.GetTextString("Individual", "Individual")
      End If
      Return result

    End Get
  End Property

  ''' <summary>
  ''' Visibility of the Individual flag. There is no empty state for a Boolean to test, so Check
  ''' mode yields True in list view and in other view modes.
  ''' </summary>
  Public ReadOnly Property VenueID_Individual_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_Individual")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            result = True
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Title of the venue contact, or Nothing while the lookup item is absent.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property VenueID_Title As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Title Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.Title
    End Get

  End Property

  Public ReadOnly Property VenueID_Title_Label As String
    Get
      Dim result As String = ""
      ' Title caption: UserGetLabelDsc text if it returns True, otherwise GetTextString("Title",
      ' "Title").
      If Not UserGetLabelDsc("VenueID_Title", result) Then
        result = EnsembleViewModel.GetTextString("Title", "Title")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_Title_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_Title")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' In list view a Title that is Nothing or "" hides the column cell, for example before
            ' the background lookup has delivered the contact.
            If VenueID_Title = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' First name of the venue contact, read through the lazily loaded VenueID_ContactLK.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property VenueID_FirstName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.FirstName
    End Get

  End Property

  Public ReadOnly Property VenueID_FirstName_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "FirstName" key with "First Name" as default when UserGetLabelDsc returns
      ' False.
      If Not UserGetLabelDsc("VenueID_FirstName", result) Then
        result = EnsembleViewModel.GetTextString("FirstName", "First Name")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_FirstName_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_FirstName")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' In list view an empty or not-yet-loaded first name hides the field; outside list
            ' view it stays visible even when empty.
            If VenueID_FirstName = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Middle name of the venue contact; design mode returns a fixed placeholder instead.
  ''' </summary>
  <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
  Public ReadOnly Property VenueID_MiddleName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(MiddleName Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.MiddleName
    End Get

  End Property

  Public ReadOnly Property VenueID_MiddleName_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "MiddleName" key with "Middle Name" as default when UserGetLabelDsc
      ' returns False.
      If Not UserGetLabelDsc("VenueID_MiddleName", result) Then
        result = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_MiddleName_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_MiddleName")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' List view hides a missing middle name. For example, a contact loaded with MiddleName
            ' "" gives False, while "J" gives True.
            If VenueID_MiddleName = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Last name of the venue contact, or Nothing before a lookup item is cached.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property VenueID_LastName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LastName Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.LastName
    End Get

  End Property

  Public ReadOnly Property VenueID_LastName_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "LastName" key with "Last Name" as default when UserGetLabelDsc returns
      ' False.
      If Not UserGetLabelDsc("VenueID_LastName", result) Then
        result = EnsembleViewModel.GetTextString("LastName", "Last Name")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_LastName_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_LastName")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' Same Check rule as the other text fields: empty in list view hides, anything else
            ' shows.
            If VenueID_LastName = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Known-as name of the venue contact, read from the cached lookup item.
  ''' </summary>
  <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
  Public ReadOnly Property VenueID_KnownAs As String
    Get
      If Bootstrapper.isDesignMode Then Return "(KnownAs Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.KnownAs
    End Get

  End Property

  Public ReadOnly Property VenueID_KnownAs_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "KnownAs" key with "Known As" as default when UserGetLabelDsc returns
      ' False.
      If Not UserGetLabelDsc("VenueID_KnownAs", result) Then
        result = EnsembleViewModel.GetTextString("KnownAs", "Known As")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_KnownAs_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_KnownAs")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' An empty KnownAs hides the field only in list view.
            If VenueID_KnownAs = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Email of the venue contact, or Nothing while no lookup item is cached.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property VenueID_Email As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Email Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.Email
    End Get

  End Property

  Public ReadOnly Property VenueID_Email_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "Email" key with "Email" as default when UserGetLabelDsc returns False.
      If Not UserGetLabelDsc("VenueID_Email", result) Then
        result = EnsembleViewModel.GetTextString("Email", "Email")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_Email_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_Email")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' In list view an empty or unloaded email hides the field; other view modes always
            ' show it in Check mode.
            If VenueID_Email = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Work email of the venue contact, read through VenueID_ContactLK, so reading it can start the
  ''' background load.
  ''' </summary>
  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
  Public ReadOnly Property VenueID_WorkEmail As String
    Get
      If Bootstrapper.isDesignMode Then Return "(WorkEmail Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.WorkEmail
    End Get

  End Property

  Public ReadOnly Property VenueID_WorkEmail_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "WorkEmail" key with "Work Email" as default when UserGetLabelDsc returns
      ' False.
      If Not UserGetLabelDsc("VenueID_WorkEmail", result) Then
        result = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_WorkEmail_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_WorkEmail")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' An empty work email hides the field in list view only.
            If VenueID_WorkEmail = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Web site address of the venue contact, or Nothing when no lookup item is cached.
  ''' </summary>
  <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
  Public ReadOnly Property VenueID_WebSiteURL As String
    Get
      If Bootstrapper.isDesignMode Then Return "(WebSiteURL Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.WebSiteURL
    End Get

  End Property

  Public ReadOnly Property VenueID_WebSiteURL_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "WebSiteURL" key with "Web Site URL" as default when UserGetLabelDsc
      ' returns False.
      If Not UserGetLabelDsc("VenueID_WebSiteURL", result) Then
        result = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_WebSiteURL_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_WebSiteURL")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' In list view an empty web site address hides the field.
            If VenueID_WebSiteURL = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' First land line of the venue contact from the cached lookup item.
  ''' </summary>
  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property VenueID_LandLine1 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.LandLine1
    End Get

  End Property

  Public ReadOnly Property VenueID_LandLine1_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("VenueID_LandLine1", result) Then
        result = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_LandLine1_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_LandLine1")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' An empty first land line hides the field in list view.
            If VenueID_LandLine1 = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Second land line of the venue contact, Nothing until a lookup item is cached.
  ''' </summary>
  <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
  Public ReadOnly Property VenueID_LandLine2 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LandLine2 Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.LandLine2
    End Get

  End Property

  Public ReadOnly Property VenueID_LandLine2_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("VenueID_LandLine2", result) Then
        result = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_LandLine2_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_LandLine2")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' An empty second land line hides the field in list view.
            If VenueID_LandLine2 = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' First mobile number of the venue contact from the cached lookup item.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property VenueID_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.Mobile1
    End Get

  End Property

  Public ReadOnly Property VenueID_Mobile1_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "Mobile1" key with "Mobile 1" as default when UserGetLabelDsc returns
      ' False.
      If Not UserGetLabelDsc("VenueID_Mobile1", result) Then
        result = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_Mobile1_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_Mobile1")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' An empty first mobile number hides the field in list view.
            If VenueID_Mobile1 = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Second mobile number of the venue contact, Nothing until a lookup item is cached.
  ''' </summary>
  <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
  Public ReadOnly Property VenueID_Mobile2 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Mobile2 Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.Mobile2
    End Get

  End Property

  Public ReadOnly Property VenueID_Mobile2_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "Mobile2" key with "Mobile 2" as default when UserGetLabelDsc returns
      ' False.
      If Not UserGetLabelDsc("VenueID_Mobile2", result) Then
        result = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_Mobile2_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_Mobile2")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' An empty second mobile number hides the field in list view.
            If VenueID_Mobile2 = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' First address line of the venue contact from the cached lookup item.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property VenueID_AddressLine1 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.AddressLine1
    End Get

  End Property

  Public ReadOnly Property VenueID_AddressLine1_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("VenueID_AddressLine1", result) Then
        result = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_AddressLine1_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_AddressLine1")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' An empty first address line hides the field in list view.
            If VenueID_AddressLine1 = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Second address line of the venue contact, Nothing until a lookup item is cached.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property VenueID_AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.AddressLine2
    End Get

  End Property

  Public ReadOnly Property VenueID_AddressLine2_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("VenueID_AddressLine2", result) Then
        result = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_AddressLine2_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_AddressLine2")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' An empty second address line hides the field in list view; other view modes show it.
            If VenueID_AddressLine2 = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Town of the venue contact from the cached lookup item.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property VenueID_Town As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Town Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.Town
    End Get

  End Property

  Public ReadOnly Property VenueID_Town_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "Town" key with "Town" as default when UserGetLabelDsc returns False.
      If Not UserGetLabelDsc("VenueID_Town", result) Then
        result = EnsembleViewModel.GetTextString("Town", "Town")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_Town_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_Town")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' An empty town hides the field in list view.
            If VenueID_Town = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' County of the venue contact, Nothing until a lookup item is cached.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property VenueID_County As String
    Get
      If Bootstrapper.isDesignMode Then Return "(County Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.County
    End Get

  End Property

  Public ReadOnly Property VenueID_County_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "County" key with "County" as default when UserGetLabelDsc returns False.
      If Not UserGetLabelDsc("VenueID_County", result) Then
        result = EnsembleViewModel.GetTextString("County", "County")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_County_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_County")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' An empty county hides the field in list view.
            If VenueID_County = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Post code of the venue contact from the cached lookup item.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property VenueID_PostCode As String
    Get
      If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.PostCode
    End Get

  End Property

  Public ReadOnly Property VenueID_PostCode_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "PostCode" key with "Post Code" as default when UserGetLabelDsc returns
      ' False.
      If Not UserGetLabelDsc("VenueID_PostCode", result) Then
        result = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      End If
      Return result

    End Get
  End Property

  Public ReadOnly Property VenueID_PostCode_Visible As Boolean
    Get

      Select Case UserCodeCheckVisibility("VenueID_PostCode")

        Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Check
          Dim result As Boolean
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
            ' An empty post code hides the field in list view; in Check mode every other view mode
            ' shows it.
            If VenueID_PostCode = "" Then
              result = False
            Else
              result = True
            End If
          Else
            result = True
          End If
          Return result

        Case Else
          Return False
      End Select

    End Get

  End Property

  ''' <summary>
  ''' Country code of the venue contact, or Nothing while no lookup item is cached; design mode
  ''' returns a placeholder.
  ''' </summary>
  <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
  Public ReadOnly Property VenueID_CountryCode As String
    Get
      If Bootstrapper.isDesignMode Then Return "(CountryCode Value)"
      If VenueID_ContactLK Is Nothing Then Return Nothing
      Return VenueID_ContactLK.CountryCode
    End Get

  End Property

  Public ReadOnly Property VenueID_CountryCode_Label As String
    Get
      Dim result As String = ""
      ' Caption uses the "CountryCode" key with "Country Code" as default when UserGetLabelDsc
      ' returns False.
      If Not UserGetLabelDsc("VenueID_CountryCode", result) Then
        result = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
      End If
      Return result

    End Get
  End Property

End Class
