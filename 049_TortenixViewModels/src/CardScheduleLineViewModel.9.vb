' Exposes, for a card schedule line, the fields of the contact-activity records tied to its first
' and second failed-payment email keys as read-only bindable properties. Most fields come as a
' trio: a value getter that reads through a lazily loaded lookup view model, a _Label getter that
' prefers a user override to the shared text table, and a _Visible getter that asks a user
' visibility hook and, when the hook defers, hides empty values in Lookup view mode; ViewedDate
' also has a _Formatted getter. Value getters read the lookup property, so their first reads start
' the background load and return empty results until the lookup is stored. Assigning a lookup
' writes its ID back into the second email key and marks the line, or its parent collection, as
' modified.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Windows
Imports System.Threading

Partial Public Class CardScheduleLineViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Property Declarations"


  ''' <summary>
  ''' The user hook decides when it answers No or Yes. On Default, Lookup view mode hides the field
  ''' when it is empty, and every other view mode shows it. In VB, comparing with "" is also True
  ''' for Nothing, so the field stays hidden while the lookup is still loading, not only when the
  ''' stored text is blank.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_SubstitutionValues_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction1FailedEmail_SubstitutionValues")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            If CardTransaction1FailedEmail_SubstitutionValues = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      ' Reached only when the hook returns a value outside the three cases above, and then the
      ' field is hidden.
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Reads the annotation of the first failed-payment email's lookup record; the attribute ties the
  ''' property to the Annotation column with a 10000-character limit.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "Annotation", MaxLength:=10000)>
  Public ReadOnly Property CardTransaction1FailedEmail_Annotation() As String
    Get
      ' In the designer no record is loaded, so a placeholder caption is returned instead of
      ' reading the lookup.
      If Bootstrapper.isDesignMode Then
        Return ("(Annotation Value)")
      End If

      'make sure LK has data
      If CardTransaction1FailedEmail IsNot Nothing AndAlso CardTransaction1FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      ' When there is no lookup at all, the null-conditional read yields Nothing instead of
      ' throwing.
      Return CardTransaction1FailedEmail_ContactActivityItemLK?.Annotation

    End Get
  End Property
  ''' <summary>
  ''' UserGetLabelDsc fills strTemp by reference and returns True when a caption override exists for
  ''' this field name. Otherwise the caption comes from the shared text table, looked up by the
  ''' column key with the readable caption passed as the second argument.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_Annotation_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction1FailedEmail_Annotation", strTemp) Then
        Return (EnsembleViewModel.GetTextString("Annotation", "Annotation"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' The rule is the same as for SubstitutionValues: an annotation that is blank, or not yet
  ''' loaded, is hidden in Lookup mode.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_Annotation_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction1FailedEmail_Annotation")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            If CardTransaction1FailedEmail_Annotation = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Returns the link type as an Integer; the design-mode sample is 1. Because the property is a
  ''' plain Integer, the guard's Return Nothing gives 0 while the lookup loads.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "LinkType")>
  Public ReadOnly Property CardTransaction1FailedEmail_LinkType() As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return (1)
      End If

      'make sure LK has data
      If CardTransaction1FailedEmail IsNot Nothing AndAlso CardTransaction1FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction1FailedEmail_ContactActivityItemLK?.LinkType

    End Get
  End Property
  ''' <summary>
  ''' Caption lookup follows the same override-then-text-table order as the other _Label getters.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_LinkType_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction1FailedEmail_LinkType", strTemp) Then
        Return (EnsembleViewModel.GetTextString("LinkType", "Link Type"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' In Lookup mode with a Default answer, this field is hidden when its value counts as empty.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_LinkType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction1FailedEmail_LinkType")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            ' For an Integer, = Nothing compares with 0. A stored link type of 0 and a lookup that
            ' has not finished loading both hide the field.
            If CardTransaction1FailedEmail_LinkType = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' The property is a nullable Guid, so the guard's Return Nothing really gives no value, and the
  ''' visibility check below can test it with Is Nothing.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "LinkID")>
  Public ReadOnly Property CardTransaction1FailedEmail_LinkID() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
      End If

      'make sure LK has data
      If CardTransaction1FailedEmail IsNot Nothing AndAlso CardTransaction1FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction1FailedEmail_ContactActivityItemLK?.LinkID

    End Get
  End Property
  ''' <summary>
  ''' The caption override is keyed by the full property name, and the text-table fallback is keyed
  ''' by the column name.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_LinkID_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction1FailedEmail_LinkID", strTemp) Then
        Return (EnsembleViewModel.GetTextString("LinkID", "Link ID"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' A loaded record with no LinkID is hidden exactly like a lookup still loading, since both read
  ''' as Nothing.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_LinkID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction1FailedEmail_LinkID")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            ' Is Nothing is valid here only because the value type is nullable.
            If CardTransaction1FailedEmail_LinkID Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Return Nothing in a Boolean property gives False, so a lookup that is still loading reads as
  ''' not copied.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "CCopy")>
  Public ReadOnly Property CardTransaction1FailedEmail_CCopy() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return (False)
      End If

      'make sure LK has data
      If CardTransaction1FailedEmail IsNot Nothing AndAlso CardTransaction1FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction1FailedEmail_ContactActivityItemLK?.CCopy

    End Get
  End Property
  ''' <summary>
  ''' Override first, then the shared text table; the default caption is the column name itself.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_CCopy_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction1FailedEmail_CCopy", strTemp) Then
        Return (EnsembleViewModel.GetTextString("CCopy", "CCopy"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' A Boolean has no empty state to test.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_CCopy_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction1FailedEmail_CCopy")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Lookup mode therefore shows the flag just as the other modes do.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            'nothing
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Same pattern as CCopy: design mode gives False, and a missing lookup also reads as False.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "BCCopy")>
  Public ReadOnly Property CardTransaction1FailedEmail_BCCopy() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return (False)
      End If

      'make sure LK has data
      If CardTransaction1FailedEmail IsNot Nothing AndAlso CardTransaction1FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction1FailedEmail_ContactActivityItemLK?.BCCopy

    End Get
  End Property
  Public ReadOnly Property CardTransaction1FailedEmail_BCCopy_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction1FailedEmail_BCCopy", strTemp) Then
        Return (EnsembleViewModel.GetTextString("BCCopy", "BCCopy"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' As with CCopy, a Default answer shows the flag in every view mode.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_BCCopy_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction1FailedEmail_BCCopy")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            'nothing
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' A nullable Date keeps an unset viewed date apart from a real one; the guard's Return Nothing
  ''' gives no value, not a default date.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "ViewedDate")>
  Public ReadOnly Property CardTransaction1FailedEmail_ViewedDate() As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return (CDate("01-Jan-2000"))
      End If

      'make sure LK has data
      If CardTransaction1FailedEmail IsNot Nothing AndAlso CardTransaction1FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction1FailedEmail_ContactActivityItemLK?.ViewedDate

    End Get
  End Property
  ''' <summary>
  ''' UserGetFormattedValue may supply the whole display text. Otherwise, a missing date gives an
  ''' empty string, and a present one shows a two-digit day, the culture's abbreviated month name
  ''' and a two-digit year.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_ViewedDate_Formatted As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetFormattedValue("CardTransaction1FailedEmail_ViewedDate", strTemp) Then
        If CardTransaction1FailedEmail_ViewedDate Is Nothing Then
          Return ("")
        Else
          ' Formatting uses CurrentUICulture, so the month abbreviation follows the UI language.
          ' Under an English UI culture, day 9 of March shows as 09-Mar followed by the last two
          ' digits of the year.
          Return (String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction1FailedEmail_ViewedDate))
        End If
      Else
        Return (strTemp)
      End If
    End Get
  End Property
  ''' <summary>
  ''' The label comes from the override when one exists, otherwise from the text table under
  ''' ViewedDate.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_ViewedDate_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction1FailedEmail_ViewedDate", strTemp) Then
        Return (EnsembleViewModel.GetTextString("ViewedDate", "Viewed Date"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' With a Default answer in Lookup mode, a viewed date that is missing or still loading hides the
  ''' field.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_ViewedDate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction1FailedEmail_ViewedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            If CardTransaction1FailedEmail_ViewedDate Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Boolean like CCopy, so an unloaded lookup reads as False rather than as missing.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "Archive")>
  Public ReadOnly Property CardTransaction1FailedEmail_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return (False)
      End If

      'make sure LK has data
      If CardTransaction1FailedEmail IsNot Nothing AndAlso CardTransaction1FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction1FailedEmail_ContactActivityItemLK?.Archive

    End Get
  End Property
  Public ReadOnly Property CardTransaction1FailedEmail_Archive_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction1FailedEmail_Archive", strTemp) Then
        Return (EnsembleViewModel.GetTextString("Archive", "Archive"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' No emptiness test applies to a Boolean, so a Default answer shows the field in every mode.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction1FailedEmail_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            'nothing
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' The attribute gives an empty table name and a 100-character limit; the value is still read
  ''' from the lookup record like the other fields.
  ''' </summary>
  <VSEditor("", "ContactName", MaxLength:=100)>
  Public ReadOnly Property CardTransaction1FailedEmail_ContactName() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return ("(ContactName Value)")
      End If

      'make sure LK has data
      If CardTransaction1FailedEmail IsNot Nothing AndAlso CardTransaction1FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction1FailedEmail_ContactActivityItemLK?.ContactName

    End Get
  End Property
  Public ReadOnly Property CardTransaction1FailedEmail_ContactName_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction1FailedEmail_ContactName", strTemp) Then
        Return (EnsembleViewModel.GetTextString("ContactName", "Contact Name"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' Contact names use the same blank-or-Nothing test as the other string fields.
  ''' </summary>
  Public ReadOnly Property CardTransaction1FailedEmail_ContactName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction1FailedEmail_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            If CardTransaction1FailedEmail_ContactName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Lazily loaded lookup for the second failed-payment email. The first read only starts a
  ''' background load and returns Nothing, so every dependent property below reports Nothing,
  ''' False, 0 or an empty Guid until the load has stored the lookup and raised its change.
  ''' </summary>
  Public Property CardTransaction2FailedEmail_ContactActivityItemLK As LKContactActivityItemViewModel
    Get
      ' Reads after the lookup exists start no load; several early reads can each start one,
      ' and the loader settles on the record for the current key.
      If m_CardTransaction2FailedEmail_ContactActivityItemLK Is Nothing AndAlso CardTransaction2FailedEmail IsNot Nothing Then
        ' The load runs on a thread-pool task that is not awaited, so the getter returns at once
        ' and never blocks the caller.
        System.Threading.Tasks.Task.Run(
        Async Function()
          Await EnsureCardTransaction2FailedEmail_ContactActivityItemLKLoaded()
        End Function)
      End If
      ' On the read that starts the load this is still Nothing; later reads return the lookup once
      ' the loader has stored it in the field.
      Return m_CardTransaction2FailedEmail_ContactActivityItemLK
    End Get
    Set(value As LKContactActivityItemViewModel)

      ' The field is stored first so the comparison below tests the new lookup's ID.
      m_CardTransaction2FailedEmail_ContactActivityItemLK = value

      ' The key is rewritten only when it is empty or differs from the new lookup's ID. When the
      ' key is Nothing, the <> comparison alone does not give True, hence the separate Is Nothing
      ' test. Example: the key holds record A and a lookup with ID B is assigned, so the key
      ' becomes B and the change is flagged. Assigning a lookup with ID A while the key holds A
      ' flags nothing, and assigning Nothing leaves both the key and the flags untouched.
      If m_CardTransaction2FailedEmail_ContactActivityItemLK IsNot Nothing AndAlso (CardTransaction2FailedEmail <> m_CardTransaction2FailedEmail_ContactActivityItemLK.ID Or CardTransaction2FailedEmail Is Nothing) Then
        CardTransaction2FailedEmail = m_CardTransaction2FailedEmail_ContactActivityItemLK.ID
        ' An attached line reports the edit through its parent collection's Modified flag; a
        ' detached line flags itself.
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property


  ''' <summary>
  ''' Has no key guard, unlike the field getters, but the null-conditional read gives Nothing
  ''' whenever the lookup is missing, so the result is the same. Reading it also starts the load
  ''' through the lookup getter.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return ("(DisplayName)")
      End If

      Return CardTransaction2FailedEmail_ContactActivityItemLK?.DisplayName

    End Get
  End Property


  ''' <summary>
  ''' Reading the lookup in the guard is what starts the background load. Guid is not nullable here,
  ''' so the guard's Return Nothing gives the default Guid value while loading, not a missing one.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "ContactActivity")>
  Public ReadOnly Property CardTransaction2FailedEmail_ContactActivity() As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
      End If

      'make sure LK has data
      If CardTransaction2FailedEmail IsNot Nothing AndAlso CardTransaction2FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction2FailedEmail_ContactActivityItemLK?.ContactActivity

    End Get
  End Property
  ''' <summary>
  ''' Override first; otherwise the text table supplies the caption under ContactActivity.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_ContactActivity_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction2FailedEmail_ContactActivity", strTemp) Then
        Return (EnsembleViewModel.GetTextString("ContactActivity", "Contact Activity"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' Nothing here tests the value, so only the hook can hide the field.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_ContactActivity_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction2FailedEmail_ContactActivity")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Lookup mode applies no emptiness test, so a Default answer shows the field whatever
          ' value it holds.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            'do conditions exist to hideCardTransaction2FailedEmail_ContactActivity
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Same as ContactActivity: a non-nullable Guid that reads as the default value until the lookup
  ''' is stored.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "ContactID")>
  Public ReadOnly Property CardTransaction2FailedEmail_ContactID() As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
      End If

      'make sure LK has data
      If CardTransaction2FailedEmail IsNot Nothing AndAlso CardTransaction2FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction2FailedEmail_ContactActivityItemLK?.ContactID

    End Get
  End Property
  ''' <summary>
  ''' Captions resolve in the same order as the other _Label getters.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_ContactID_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction2FailedEmail_ContactID", strTemp) Then
        Return (EnsembleViewModel.GetTextString("ContactID", "Contact ID"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' The hook alone can hide this field; Default shows it in every mode.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_ContactID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction2FailedEmail_ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            'do conditions exist to hide CardTransaction2FailedEmail_ContactID
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' The attribute ties the address to ToAddress with a 512-character limit. Until the lookup
  ''' loads, the value is Nothing.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "ToAddress", MaxLength:=512)>
  Public ReadOnly Property CardTransaction2FailedEmail_ToAddress() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return ("(ToAddress Value)")
      End If

      'make sure LK has data
      If CardTransaction2FailedEmail IsNot Nothing AndAlso CardTransaction2FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction2FailedEmail_ContactActivityItemLK?.ToAddress

    End Get
  End Property
  ''' <summary>
  ''' The override is keyed by the full property name, and the fallback text by ToAddress.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_ToAddress_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction2FailedEmail_ToAddress", strTemp) Then
        Return (EnsembleViewModel.GetTextString("ToAddress", "To Address"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' Decides whether the address is shown.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_ToAddress_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction2FailedEmail_ToAddress")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            ' Nothing = "" is True in VB, so a lookup still loading hides the address just as a
            ' blank address does.
            If CardTransaction2FailedEmail_ToAddress = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Substitution text from the second email's record, limited to 10000 characters by the
  ''' attribute.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "SubstitutionValues", MaxLength:=10000)>
  Public ReadOnly Property CardTransaction2FailedEmail_SubstitutionValues() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return ("(SubstitutionValues Value)")
      End If

      'make sure LK has data
      If CardTransaction2FailedEmail IsNot Nothing AndAlso CardTransaction2FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction2FailedEmail_ContactActivityItemLK?.SubstitutionValues

    End Get
  End Property
  ''' <summary>
  ''' The text-table fallback is keyed by SubstitutionValues.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_SubstitutionValues_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction2FailedEmail_SubstitutionValues", strTemp) Then
        Return (EnsembleViewModel.GetTextString("SubstitutionValues", "Substitution Values"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' A blank value or a lookup still loading hides this field in Lookup mode; other modes show it.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_SubstitutionValues_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction2FailedEmail_SubstitutionValues")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            If CardTransaction2FailedEmail_SubstitutionValues = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Reads the second email's annotation, with the same placeholder and guard as its first-email
  ''' counterpart.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "Annotation", MaxLength:=10000)>
  Public ReadOnly Property CardTransaction2FailedEmail_Annotation() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return ("(Annotation Value)")
      End If

      'make sure LK has data
      If CardTransaction2FailedEmail IsNot Nothing AndAlso CardTransaction2FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction2FailedEmail_ContactActivityItemLK?.Annotation

    End Get
  End Property
  ''' <summary>
  ''' The caption resolves through the user override, then the text table.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_Annotation_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction2FailedEmail_Annotation", strTemp) Then
        Return (EnsembleViewModel.GetTextString("Annotation", "Annotation"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' In Lookup mode with Default, an empty annotation is hidden.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_Annotation_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction2FailedEmail_Annotation")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            If CardTransaction2FailedEmail_Annotation = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Integer result, so both the guard and a stored 0 give 0; the design-mode sample is 1.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "LinkType")>
  Public ReadOnly Property CardTransaction2FailedEmail_LinkType() As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return (1)
      End If

      'make sure LK has data
      If CardTransaction2FailedEmail IsNot Nothing AndAlso CardTransaction2FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction2FailedEmail_ContactActivityItemLK?.LinkType

    End Get
  End Property
  ''' <summary>
  ''' Fallback caption key is LinkType.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_LinkType_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction2FailedEmail_LinkType", strTemp) Then
        Return (EnsembleViewModel.GetTextString("LinkType", "Link Type"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' Decides whether the link type is shown.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_LinkType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction2FailedEmail_LinkType")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            ' = Nothing tests against 0 for an Integer, so a link type of 0 is hidden in Lookup
            ' mode.
            If CardTransaction2FailedEmail_LinkType = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Nullable Guid, so an unloaded lookup and a record without a link both read as Nothing.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "LinkID")>
  Public ReadOnly Property CardTransaction2FailedEmail_LinkID() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
      End If

      'make sure LK has data
      If CardTransaction2FailedEmail IsNot Nothing AndAlso CardTransaction2FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction2FailedEmail_ContactActivityItemLK?.LinkID

    End Get
  End Property
  ''' <summary>
  ''' Override first, then the text table under LinkID.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_LinkID_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction2FailedEmail_LinkID", strTemp) Then
        Return (EnsembleViewModel.GetTextString("LinkID", "Link ID"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' Decides whether the link ID is shown.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_LinkID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction2FailedEmail_LinkID")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            ' In Lookup mode with Default, a missing link ID hides the field.
            If CardTransaction2FailedEmail_LinkID Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Boolean result, so a lookup that is missing or still loading reads as False.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "CCopy")>
  Public ReadOnly Property CardTransaction2FailedEmail_CCopy() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return (False)
      End If

      'make sure LK has data
      If CardTransaction2FailedEmail IsNot Nothing AndAlso CardTransaction2FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction2FailedEmail_ContactActivityItemLK?.CCopy

    End Get
  End Property
  ''' <summary>
  ''' Default caption is the column name CCopy.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_CCopy_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction2FailedEmail_CCopy", strTemp) Then
        Return (EnsembleViewModel.GetTextString("CCopy", "CCopy"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' A Boolean flag, so a Default answer shows it in every view mode.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_CCopy_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction2FailedEmail_CCopy")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            'nothing
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Same as CCopy for the blind-copy flag.
  ''' </summary>
  <VSEditor("tblContactActivityItem", "BCCopy")>
  Public ReadOnly Property CardTransaction2FailedEmail_BCCopy() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return (False)
      End If

      'make sure LK has data
      If CardTransaction2FailedEmail IsNot Nothing AndAlso CardTransaction2FailedEmail_ContactActivityItemLK Is Nothing Then Return Nothing

      Return CardTransaction2FailedEmail_ContactActivityItemLK?.BCCopy

    End Get
  End Property
  ''' <summary>
  ''' Captions resolve in the same order as the other _Label getters.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_BCCopy_Label As String
    Get
      Dim strTemp As String = ""
      If Not Me.UserGetLabelDsc("CardTransaction2FailedEmail_BCCopy", strTemp) Then
        Return (EnsembleViewModel.GetTextString("BCCopy", "BCCopy"))
      Else
        Return (strTemp)
      End If
    End Get
  End Property


  ''' <summary>
  ''' A Default answer shows the blind-copy flag in every view mode.
  ''' </summary>
  Public ReadOnly Property CardTransaction2FailedEmail_BCCopy_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransaction2FailedEmail_BCCopy")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            'nothing
            Return True
          Else
            Return True
          End If
      End Select
      ' Reached only for a hook result outside the three handled cases, and then the field is
      ' hidden.
      Return False
    End Get
  End Property


#End Region

End Class
