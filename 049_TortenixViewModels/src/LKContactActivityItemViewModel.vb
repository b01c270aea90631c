' Presents one contact-activity item record to a bound view and loads it by ID. Each data property
' reads through to the held item model, returning a fixed placeholder in design mode or while no
' model is held. Each field also has a caption, resolved from a user label before the language
' lookup, and a visibility flag, mapped from a per-field visibility setting. GetItem fills the
' model from the server. The parent activity view model must be assigned before IsEmailSent or
' HTMLBody is read, since both dereference it; HTMLBody also merges the parent's HTML template
' with this item's substitution values and caches the result.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataContracts
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Proxy
Imports Zendevio.Core.ViewModels
Public Class LKContactActivityItemViewModel
  Inherits LKBaseViewModel
  Implements ILKContactActivityItemViewModel

#Region "Constructor(s)"

  Public Sub New()

    MyBase.New()

    ' Starting from an empty string makes the first read of HTMLBody build the merged body,
    ' because the getter rebuilds only while the cache is empty.
    m_HTMLBody = ""

  End Sub

#End Region
#Region "fields"
  ''' <summary>
  ''' Every data getter reads this model. It stays Nothing until GetItem succeeds or a caller
  ''' assigns it, and meanwhile the getters return placeholders instead of failing.
  ''' </summary>
  Public Property LKContactActivityItemModel As LKContactActivityItemModel Implements ILKContactActivityItemViewModel.LKContactActivityItemModel
#End Region

  Public Overrides ReadOnly Property ID As Guid
    Get
      ' With no model or in design mode the ID is the all-zero Guid, so callers cannot tell an
      ' unloaded item apart by ID alone.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
      Return LKContactActivityItemModel.ID
    End Get
  End Property

#Region "LKContactActivityItem_Label"

  Public ReadOnly Property ContactActivityItem_Label As String

    Get
      ' The label starts empty and is handed to UserGetLabelDsc; only when that call returns False
      ' does the language lookup supply the caption, with the English phrase passed as its default
      ' text.
      ContactActivityItem_Label = ""
      If UserGetLabelDsc("ContactActivityItem", ContactActivityItem_Label) = False Then
        ContactActivityItem_Label = Language.GetLanguageString("ContactActivityItem", "Contact Activity Item")
      End If
    End Get

  End Property

#End Region
#Region "LKContactActivityItem_Visible"

  Public ReadOnly Property ContactActivityItem_Visible As Boolean



    Get

      ' The visibility setting for this field maps Hide to False and Show to True. ShowNotEmpty
      ' also gives True because no emptiness test is applied here. Any other value hides the
      ' field.
      Select Case UserCodeCheckVisibility("ContactActivityItem")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty

          Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region
  Public ReadOnly Property ContactActivity As Guid Implements ILKContactActivityItemViewModel.ContactActivity
    Get
      ' The parent activity's ID falls back to the all-zero Guid in design mode or before a model
      ' is loaded.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
      Return LKContactActivityItemModel.ContactActivity
    End Get

  End Property

#Region "ContactActivity_Label"

  Public ReadOnly Property ContactActivity_Label As String

    Get
      ContactActivity_Label = ""
      If UserGetLabelDsc("ContactActivity", ContactActivity_Label) = False Then
        ContactActivity_Label = Language.GetLanguageString("ContactActivity", "Contact Activity")
      End If
    End Get

  End Property

#End Region
#Region "ContactActivity_Visible"

  Public ReadOnly Property ContactActivity_Visible As Boolean



    Get

      Select Case UserCodeCheckVisibility("ContactActivity")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty

          Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region
  Public ReadOnly Property ContactID As Guid Implements ILKContactActivityItemViewModel.ContactID
    Get
      ' Same placeholder rule as ContactActivity: the all-zero Guid until a model exists.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
      Return LKContactActivityItemModel.ContactID
    End Get

  End Property

#Region "ContactID_Label"

  Public ReadOnly Property ContactID_Label As String

    Get
      ContactID_Label = ""
      If UserGetLabelDsc("ContactID", ContactID_Label) = False Then
        ContactID_Label = Language.GetLanguageString("ContactID", "Contact ID")
      End If
    End Get

  End Property

#End Region
#Region "ContactID_Visible"

  Public ReadOnly Property ContactID_Visible As Boolean



    Get

      Select Case UserCodeCheckVisibility("ContactID")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty

          Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region
  Public ReadOnly Property ToAddress As String Implements ILKContactActivityItemViewModel.ToAddress
    Get
      ' The design-time placeholder is non-empty text, so a ShowNotEmpty setting still displays
      ' the field in the designer.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return ("(ToAddress Value)")
      Return LKContactActivityItemModel.ToAddress
    End Get

  End Property

#Region "ToAddress_Label"

  Public ReadOnly Property ToAddress_Label As String

    Get
      ToAddress_Label = ""
      If UserGetLabelDsc("ToAddress", ToAddress_Label) = False Then
        ToAddress_Label = Language.GetLanguageString("ToAddress", "To Address")
      End If
    End Get

  End Property

#End Region
#Region "ToAddress_Visible"

  Public ReadOnly Property ToAddress_Visible As Boolean

    Get

      Select Case UserCodeCheckVisibility("ToAddress")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty

          ' In Visual Basic a Nothing string compares equal to "", so a missing address and an
          ' empty one both hide the field under ShowNotEmpty.
          If ToAddress = "" Then Return (False) Else Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region
  Public ReadOnly Property SubstitutionValues As String Implements ILKContactActivityItemViewModel.SubstitutionValues
    Get
      ' The loaded value is the pipe-separated list that HTMLBody splits and pairs with the
      ' parent's substitution tags by position.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return ("(SubstitutionValues Value)")
      Return LKContactActivityItemModel.SubstitutionValues
    End Get

  End Property

#Region "SubstitutionValues_Label"

  Public ReadOnly Property SubstitutionValues_Label As String

    Get
      SubstitutionValues_Label = ""
      If UserGetLabelDsc("SubstitutionValues", SubstitutionValues_Label) = False Then
        SubstitutionValues_Label = Language.GetLanguageString("SubstitutionValues", "Substitution Values")
      End If
    End Get

  End Property

#End Region
#Region "SubstitutionValues_Visible"

  Public ReadOnly Property SubstitutionValues_Visible As Boolean

    Get

      Select Case UserCodeCheckVisibility("SubstitutionValues")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty

          ' As with ToAddress, both Nothing and "" count as empty here.
          If SubstitutionValues = "" Then Return (False) Else Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region
  Public ReadOnly Property Annotation As String Implements ILKContactActivityItemViewModel.Annotation
    Get
      ' The placeholder text applies in design mode or before a model is loaded.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return ("(Annotation Value)")
      Return LKContactActivityItemModel.Annotation
    End Get

  End Property

#Region "Annotation_Label"

  Public ReadOnly Property Annotation_Label As String

    Get
      Annotation_Label = ""
      If UserGetLabelDsc("Annotation", Annotation_Label) = False Then
        Annotation_Label = Language.GetLanguageString("Annotation", "Annotation")
      End If
    End Get

  End Property

#End Region
#Region "Annotation_Visible"

  Public ReadOnly Property Annotation_Visible As Boolean

    Get

      Select Case UserCodeCheckVisibility("Annotation")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty

          If Annotation = "" Then Return (False) Else Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region
  Public ReadOnly Property LinkType As Integer Implements ILKContactActivityItemViewModel.LinkType
    Get
      ' The placeholder is 1 rather than 0, so the ShowNotEmpty test below treats the design-time
      ' value as present.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return (CInt(1))
      Return LKContactActivityItemModel.LinkType
    End Get

  End Property

#Region "LinkType_Label"

  Public ReadOnly Property LinkType_Label As String

    Get
      LinkType_Label = ""
      If UserGetLabelDsc("LinkType", LinkType_Label) = False Then
        LinkType_Label = Language.GetLanguageString("LinkType", "Link Type")
      End If
    End Get

  End Property

#End Region
#Region "LinkType_Visible"

  Public ReadOnly Property LinkType_Visible As Boolean

    Get

      Select Case UserCodeCheckVisibility("LinkType")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty

          ' For this integer field, zero is the value that counts as empty, so a link type of 0 is
          ' hidden under ShowNotEmpty.
          If LinkType = 0 Then Return (False) Else Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region
  Public ReadOnly Property LinkID As System.Nullable(Of Guid) Implements ILKContactActivityItemViewModel.LinkID
    Get
      ' The placeholder is a non-null all-zero Guid, so LinkID_Visible under ShowNotEmpty shows
      ' the field in design mode. A loaded model with no link yields Nothing instead.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return (System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
      If LKContactActivityItemModel.LinkID Is Nothing Then Return (Nothing)
      Return LKContactActivityItemModel.LinkID
    End Get

  End Property

#Region "LinkID_Label"

  Public ReadOnly Property LinkID_Label As String

    Get
      LinkID_Label = ""
      If UserGetLabelDsc("LinkID", LinkID_Label) = False Then
        LinkID_Label = Language.GetLanguageString("LinkID", "Link ID")
      End If
    End Get

  End Property

#End Region
#Region "LinkID_Visible"

  Public ReadOnly Property LinkID_Visible As Boolean

    Get

      Select Case UserCodeCheckVisibility("LinkID")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty

          ' Emptiness here means a null LinkID; an all-zero Guid counts as present.
          If LinkID Is Nothing Then Return (False) Else Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region
  Public ReadOnly Property CCopy As Boolean Implements ILKContactActivityItemViewModel.CCopy
    Get
      ' A flag has no empty state, which is why CCopy_Visible treats ShowNotEmpty the same as
      ' Show.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return (False)
      Return LKContactActivityItemModel.CCopy
    End Get

  End Property

#Region "CCopy_Label"

  Public ReadOnly Property CCopy_Label As String

    Get
      CCopy_Label = ""
      If UserGetLabelDsc("CCopy", CCopy_Label) = False Then
        CCopy_Label = Language.GetLanguageString("CCopy", "CCopy")
      End If
    End Get

  End Property

#End Region
#Region "CCopy_Visible"

  Public ReadOnly Property CCopy_Visible As Boolean



    Get

      Select Case UserCodeCheckVisibility("CCopy")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty

          Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region
  Public ReadOnly Property BCCopy As Boolean Implements ILKContactActivityItemViewModel.BCCopy
    Get
      ' Falls back to False like CCopy, and BCCopy_Visible likewise treats ShowNotEmpty as Show.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return (False)
      Return LKContactActivityItemModel.BCCopy
    End Get

  End Property

#Region "BCCopy_Label"

  Public ReadOnly Property BCCopy_Label As String

    Get
      BCCopy_Label = ""
      If UserGetLabelDsc("BCCopy", BCCopy_Label) = False Then
        BCCopy_Label = Language.GetLanguageString("BCCopy", "BCCopy")
      End If
    End Get

  End Property

#End Region
#Region "BCCopy_Visible"

  Public ReadOnly Property BCCopy_Visible As Boolean



    Get

      Select Case UserCodeCheckVisibility("BCCopy")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty

          Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region
  Public ReadOnly Property ViewedDate As System.Nullable(Of Date) Implements ILKContactActivityItemViewModel.ViewedDate
    Get
      ' In design mode a fixed date is returned, so the formatted and visible variants have a
      ' value to show. A loaded model with no viewed date yields Nothing.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return (CDate("01-Jan-2000"))
      If LKContactActivityItemModel.ViewedDate Is Nothing Then Return (Nothing)
      Return LKContactActivityItemModel.ViewedDate
    End Get

  End Property


#Region "ViewedDate_Formatted"

  Public ReadOnly Property ViewedDate_Formatted As String

    Get
      ViewedDate_Formatted = ""
      ' A user-supplied format wins when UserGetFormattedValue returns True. Otherwise a present
      ' date is formatted with the UI culture as day, abbreviated month and two-digit year; for
      ' example, 1 January 2000 becomes "01-Jan-00" under an English culture. A null date leaves
      ' "".
      If UserGetFormattedValue("ViewedDate", ViewedDate_Formatted) = False Then
        If ViewedDate IsNot Nothing Then
          ViewedDate_Formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ViewedDate)
        End If
      End If
    End Get

  End Property

  Public ReadOnly Property ViewedDate_Label As String

    Get
      ViewedDate_Label = ""
      If UserGetLabelDsc("ViewedDate", ViewedDate_Label) = False Then
        ViewedDate_Label = Language.GetLanguageString("ViewedDate", "Viewed Date")
      End If
    End Get

  End Property

  Public ReadOnly Property ViewedDate_Visible As Boolean

    Get

      Select Case UserCodeCheckVisibility("ViewedDate")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty
          ' A null viewed date counts as empty, so under ShowNotEmpty an item never viewed hides
          ' the field.
          If ViewedDate Is Nothing Then Return (False) Else Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region

#Region "Archive_Property"

  Public Overrides ReadOnly Property Archive As Boolean
    Get
      ' Overrides the base Archive flag with the model's value, or False in design mode or before
      ' a model is loaded.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return (False)
      Return LKContactActivityItemModel.Archive
    End Get

  End Property


  'Language Extension
  Public ReadOnly Property Archive_Label As String

    Get
      Archive_Label = ""
      If UserGetLabelDsc("Archive", Archive_Label) = False Then
        Archive_Label = Language.GetLanguageString("Archive", "Archive")
      End If
    End Get

  End Property

  'Visibility Extension
  Public ReadOnly Property Archive_Visible As Boolean

    Get

      Select Case UserCodeCheckVisibility("Archive")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty

          ' Archive is a flag, so ShowNotEmpty is treated as Show.
          Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region
  Public ReadOnly Property ContactName As String Implements ILKContactActivityItemViewModel.ContactName
    Get
      ' This value also drives ABBRVName, so the design-time placeholder produces an abbreviation
      ' from its own characters.
      If Bootstrapper.isDesignMode OrElse LKContactActivityItemModel Is Nothing Then Return ("(ContactName Value)")
      Return LKContactActivityItemModel.ContactName
    End Get

  End Property

#Region "ContactName_Label"

  Public ReadOnly Property ContactName_Label As String

    Get
      ContactName_Label = ""
      If UserGetLabelDsc("ContactName", ContactName_Label) = False Then
        ContactName_Label = Language.GetLanguageString("ContactName", "Contact Name")
      End If
    End Get

  End Property

#End Region
#Region "ContactName_Visible"

  Public ReadOnly Property ContactName_Visible As Boolean

    Get

      Select Case UserCodeCheckVisibility("ContactName")

        Case TortenixCoreEnums.CheckVisibilityEnum.Hide

          Return (False)

        Case TortenixCoreEnums.CheckVisibilityEnum.Show

          Return (True)

        Case TortenixCoreEnums.CheckVisibilityEnum.ShowNotEmpty

          If ContactName = "" Then Return (False) Else Return (True)

        Case Else

          Return (False)

      End Select

    End Get

  End Property

#End Region

#Region "Abbrv_Property"

  Public Overrides ReadOnly Property AbbrvDsc As String
    Get
      ' GetAbbrv is tried first; only an empty result falls back to deriving an abbreviation from
      ' DisplayName.
      AbbrvDsc = GetAbbrv()
      If AbbrvDsc = String.Empty Then AbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
    End Get
  End Property

#End Region

#Region "DisplayName_Property"

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' The display name comes entirely from GetDisplayName; nothing on this item's model is read
      ' here.
      DisplayName = GetDisplayName()
    End Get
  End Property

#End Region

#Region "Lookups"
  ''' <summary>
  ''' The parent activity supplies the activity type and the HTML template with its tag list. It is
  ''' not loaded by GetItem and must be assigned separately.
  ''' </summary>
  Private m_LKContactActivityViewModel As LKContactActivityViewModel
  Public Property LKContactActivityViewModel As LKContactActivityViewModel
    Get
      Return Me.m_LKContactActivityViewModel
    End Get
    Set(ByVal value As LKContactActivityViewModel)
      ' PropertyChanged is raised only when ChangePropertyValue returns True, so assigning the
      ' instance already held causes no notification.
      If Me.ChangePropertyValue(Me.m_LKContactActivityViewModel, value, "") Then
        Me.RaisePropertyChanged("LKContactActivityViewModel")
      End If
    End Set
  End Property


#Region "Retrieve Method"

  ''' <summary>
  ''' The item is looked up through the proxy with False as the second argument. On failure the
  ''' reply is converted and returned while the current model is kept. On success the model is
  ''' replaced and a new ServerReplyContext is returned. The method itself raises no change
  ''' notification for the bound properties.
  ''' </summary>
  <DebuggerStepThrough()>
  Public Async Function GetItem(ByVal ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)
    Dim Proxy As New ContactActivityItemProxy
    Dim serverItemReply As ServerLKModelReplyContext(Of LKContactActivityItemModel)
    serverItemReply = Await Proxy.ContactActivityItemLookupItemAsync(ID, False)
    If serverItemReply.Success = False Then Return (serverItemReply.ToServerReplyContext)
    Me.LKContactActivityItemModel = serverItemReply.Model
    Return (New ServerReplyContext)
  End Function

#End Region

#End Region

  Public ReadOnly Property IsEmailSent() As Boolean
    Get
      ' This reads the parent's activity type, so LKContactActivityViewModel must be assigned
      ' first or the property throws.
      Return Me.LKContactActivityViewModel.ContactActivityType =
                                    ContactActivityTypeEnum.EmailSent
    End Get
  End Property

  Public ReadOnly Property ABBRVName As String
    Get
      ' The second test requires a character after the first space. "Ann Lee" gives "AL", while
      ' "Ann " has its space at index 3 and 4 is not less than 4, so it falls to the else branch
      ' and gives "AN".
      If ContactName.Contains(" ") AndAlso ContactName.IndexOf(" ") + 1 < ContactName.Length Then

        ' Only the first character of the whole name and the first character after the first space
        ' are used, so "Mary Ann Lee" gives "MA".
        Return (String.Concat(ContactName.Substring(0, 1), ContactName.Substring(ContactName.IndexOf(" ") + 1, 1))).ToUpper

      Else

        ' This path reads two characters, and a shorter name is returned whole. A one-word
        ' name such as "Bob" gives "BO".
        If ContactName.Length < 2 Then Return (ContactName.ToUpper)
        ' A Nothing ContactName would throw here, since Length is read on it; the design-time
        ' placeholder "(ContactName Value)" gives "(C".
        Return (ContactName.Substring(0, 2).ToUpper)

      End If

    End Get
  End Property

  ''' <summary>
  ''' Cache for the merged body. Once it is non-empty it is never rebuilt, so later changes to the
  ''' parent template or to SubstitutionValues are not reflected.
  ''' </summary>
  Private m_HTMLBody As String
  Public ReadOnly Property HTMLBody As String
    Get
      ' The body is rebuilt on every read while it is still empty, including when the parent's
      ' template is itself empty.
      If m_HTMLBody = "" Then
        Try
          m_HTMLBody = Me.LKContactActivityViewModel.HTMLContent

          ' Tags and values are paired by position after splitting on '|'. For example, tags
          ' "{A}|{B}" with values "1|2" replace every "{A}" with "1" and every "{B}" with "2".
          Dim tags As String() = Me.LKContactActivityViewModel.SubstitutionTags.Split("|"c)

          Dim values As String() = Me.SubstitutionValues.Split("|"c)

          ' The loop runs over the tag count. If there are fewer values than tags, the index
          ' fails, and the catch below keeps whatever substitutions were already made.
          For count As Integer = 0 To tags.Count - 1

            ' String.Replace swaps every occurrence of the tag, and replacements run in tag order.
            ' A value that contains a later tag is therefore replaced again by that tag's value.
            m_HTMLBody = m_HTMLBody.Replace(tags(count), values(count))

          Next
        Catch Ex As Exception

        End Try

      End If
      ' Any exception, including a missing parent view model, is swallowed. The result is then
      ' whatever was built so far, possibly the empty string, and it is rebuilt on the next read
      ' if still empty.
      Return m_HTMLBody
    End Get

  End Property


End Class
