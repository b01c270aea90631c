' Exposes the debtor, two bursary and remission lookups of a group member billing row, and reads
' related fields through them, each with a label and a visibility flag. Each lookup property turns
' a key (Bursary1, Bursary2 or Remission) into a lookup view model, and keeps the match in a
' backing field. That match comes from the parent record card when it has the matching type, or
' from a lookup list on the parent collection or on the item. Field properties read through the
' resolved lookup with null propagation and return fixed sample values in design mode. Labels
' prefer a user override over a text resource, and visibility applies a per-field user setting
' that can hide empty values in View mode.
Imports Tortenix.Models
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports System.Data.SqlClient

Partial Public Class GroupMemberBillingViewModel
  Inherits ListModifyItemBaseViewModel


  ''' <summary>
  ''' The per-field setting from UserCodeCheckVisibility decides the result. AlwaysHide and
  ''' AlwaysShow ignore the value, and any setting not listed hides the field. RulesForEachViewMode
  ''' hides the field only in View mode when it is empty and shows it in every other mode. For
  ''' example, with an empty county, View mode gives False and an edit mode gives True.
  ''' </summary>
  Public ReadOnly Property Debtor_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In VB, a string that is Nothing compares equal to "" with =, so a missing debtor or
            ' null county also counts as empty here.
            Return If(Debtor_County = "", False, True)
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The ?. operator yields Nothing when no debtor lookup is resolved, so this can return a null
  ''' string outside design mode.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Debtor_PostCode() As String
    Get
      ' Design mode returns fixed sample text so the lookup is never touched while the view is
      ' being designed.
      If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
      Return (Debtor_DebtorLK?.PostCode)
    End Get
  End Property
  Public ReadOnly Property Debtor_PostCode_Label As String
    Get
      Dim result As String = ""
      ' UserGetLabelDsc fills result by reference and reports whether a user label exists. Only
      ' when it returns False does result come from GetTextString, keyed by the column name with
      ' the spaced wording as the second argument.
      If Not UserGetLabelDsc("Debtor_PostCode", result) Then result = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      Return result
    End Get
  End Property
  Public ReadOnly Property Debtor_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A null post code hides the field in View mode for the same reason as the county
            ' check, because Nothing = "" is True.
            Return If(Debtor_PostCode = "", False, True)
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property Debtor_Email() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Email Value)"
      ' Null propagation means a debtor lookup that is not resolved gives Nothing, which the
      ' visibility rule below treats as empty.
      Return (Debtor_DebtorLK?.Email)
    End Get
  End Property
  Public ReadOnly Property Debtor_Email_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Debtor_Email", result) Then result = EnsembleViewModel.GetTextString("Email", "Email")
      Return result
    End Get
  End Property
  Public ReadOnly Property Debtor_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return If(Debtor_Email = "", False, True)
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Debtor_Mobile1() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
      ' Reads the first mobile number from the resolved debtor lookup. Nothing is returned when
      ' that lookup is Nothing.
      Return (Debtor_DebtorLK?.Mobile1)
    End Get
  End Property
  Public ReadOnly Property Debtor_Mobile1_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Debtor_Mobile1", result) Then result = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      Return result
    End Get
  End Property
  Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode, a missing mobile number and an empty one both hide the field.
            Return If(Debtor_Mobile1 = "", False, True)
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property Debtor_LandLine1() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"
      ' Returns the debtor lookup's first land line, or Nothing when the lookup is not resolved.
      Return (Debtor_DebtorLK?.LandLine1)
    End Get
  End Property
  Public ReadOnly Property Debtor_LandLine1_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Debtor_LandLine1", result) Then result = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      Return result
    End Get
  End Property
  Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return If(Debtor_LandLine1 = "", False, True)
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Debtor_ZendevioContactID() As Guid?
    Get
      ' Design mode returns a fixed Guid instead of reading the lookup, so the nullable property
      ' still has a value in the designer.
      If Bootstrapper.isDesignMode Then Return New Guid("00000000-0000-0000-0000-000000000000")
      Return (Debtor_DebtorLK?.ZendevioContactID)
    End Get
  End Property
  Public ReadOnly Property Debtor_ZendevioContactID_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Debtor_ZendevioContactID", result) Then result = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      Return result
    End Get
  End Property
  Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The type is Guid?, so emptiness is tested with Is Nothing rather than a comparison
            ' with "".
            Return If(Debtor_ZendevioContactID Is Nothing, False, True)
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Debtor_BlockAllCommunication() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' If(x, False) turns the Nothing from ?. into False. A row with no resolved debtor therefore
      ' reads as not blocked.
      Return If((Debtor_DebtorLK?.BlockAllCommunication), False)
    End Get
  End Property
  Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Debtor_BlockAllCommunication", result) Then result = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      Return result
    End Get
  End Property
  Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          ' For Boolean fields the View branch also returns True, so under RulesForEachViewMode
          ' the flag shows in every mode and False is not treated as empty.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblDebtor", "Archive")>
  Public ReadOnly Property Debtor_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' As with the communication block, a missing debtor lookup reads as not archived.
      Return If((Debtor_DebtorLK?.Archive), False)
    End Get
  End Property
  Public ReadOnly Property Debtor_Archive_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Debtor_Archive", result) Then result = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return result
    End Get
  End Property
  Public ReadOnly Property Debtor_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Debtor_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Resolves Bursary1 to a lookup, and returns Nothing whenever Bursary1 is Nothing. A parent
  ''' record card of type BursaryViewModel supplies the lookup directly. Otherwise the parent
  ''' collection's BursaryLK list is searched, or the item's own list when there is no parent
  ''' collection, and the match is kept in m_Bursary1_BursaryLK.
  ''' </summary>
  Public Property Bursary1_BursaryLK() As LKBursaryViewModel
    Get
      If Bursary1 IsNot Nothing Then
        ' GetType Is GetType(...) is an exact type test, so a parent derived from BursaryViewModel
        ' falls through to the list search. The parent's lookup is returned without comparing its
        ' ID to Bursary1.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(BursaryViewModel) Then
          Return DirectCast(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
        Else
          ' Returning here when the list to search is Nothing also skips the cache, so a
          ' previously cached lookup is not handed back.
          If ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then Return Nothing
          If ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then Return Nothing
          ' The list is searched again only when nothing is cached or the cached ID differs. For
          ' example, with ID 3 cached and Bursary1 changed to 5, the cache is cleared and the list
          ' is searched for ID 5.
          If m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Bursary1 Then
            ' The cache is cleared before the search, so a key with no match in the list yields
            ' Nothing rather than the old lookup.
            m_Bursary1_BursaryLK = Nothing
            If ParentCollection IsNot Nothing Then
              ' The search is linear and stops at the first entry whose ID equals Bursary1, so
              ' with duplicate IDs the earliest entry wins.
              For Each lk In ParentCollection.BursaryLK
                If lk.ID = Bursary1 Then
                  m_Bursary1_BursaryLK = lk
                  Exit For
                End If
              Next
            Else
              ' With no parent collection, the item's own BursaryLK list is searched.
              For Each lk In BursaryLK
                If lk.ID = Bursary1 Then
                  m_Bursary1_BursaryLK = lk
                  Exit For
                End If
              Next
            End If
          End If
        End If
        Return m_Bursary1_BursaryLK
      End If
      Return Nothing
    End Get
    Set(value As LKBursaryViewModel)
      ' The value is cached even when it is Nothing. Setting Nothing leaves Bursary1 unchanged, so
      ' the next get searches the list again by the old key.
      m_Bursary1_BursaryLK = value
      ' Inside the parentheses AndAlso binds tighter than Or. The key is therefore written only
      ' when Bursary1 is set and differs, or when Bursary1 is unset. Assigning a lookup whose ID
      ' already matches changes nothing.
      If m_Bursary1_BursaryLK IsNot Nothing AndAlso (Bursary1 IsNot Nothing AndAlso Bursary1 <> m_Bursary1_BursaryLK.ID Or Bursary1 Is Nothing) Then
        Bursary1 = m_Bursary1_BursaryLK.ID
        ' An attached item reports the change through ParentCollection, which must not be Nothing
        ' when Attached is True.
        If Attached = True Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property Bursary1_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      ' Returns Nothing when Bursary1 is unset or has no match in the list.
      Return (Bursary1_BursaryLK?.DisplayName)
    End Get
  End Property


  <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
  Public ReadOnly Property Bursary1_BursaryDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(BursaryDsc Value)"
      ' Reads the description through Bursary1_BursaryLK, so each read may repeat the parent check
      ' and the list search described above.
      Return (Bursary1_BursaryLK?.BursaryDsc)
    End Get
  End Property
  Public ReadOnly Property Bursary1_BursaryDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Bursary1_BursaryDsc", result) Then result = EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
      Return result
    End Get
  End Property
  Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an empty or missing bursary description hides the field. Edit modes
            ' still show it.
            Return If(Bursary1_BursaryDsc = "", False, True)
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblBursary", "Archive")>
  Public ReadOnly Property Bursary1_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' A Bursary1 with no lookup reads as not archived.
      Return If((Bursary1_BursaryLK?.Archive), False)
    End Get
  End Property
  Public ReadOnly Property Bursary1_Archive_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Bursary1_Archive", result) Then result = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return result
    End Get
  End Property
  Public ReadOnly Property Bursary1_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Works like Bursary1_BursaryLK but uses Bursary2 and its own cache. When the parent card is a
  ''' BursaryViewModel, both properties return that parent's single lookup, whatever the two keys
  ''' hold.
  ''' </summary>
  Public Property Bursary2_BursaryLK() As LKBursaryViewModel
    Get
      If Bursary2 IsNot Nothing Then
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(BursaryViewModel) Then
          Return DirectCast(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
        Else
          If ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then Return Nothing
          If ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then Return Nothing
          ' The cache in m_Bursary2_BursaryLK is independent of Bursary1's cache, so changing one
          ' key does not force the other to be searched again.
          If m_Bursary2_BursaryLK Is Nothing OrElse m_Bursary2_BursaryLK.ID <> Bursary2 Then
            m_Bursary2_BursaryLK = Nothing
            If ParentCollection IsNot Nothing Then
              For Each lk In ParentCollection.BursaryLK
                If lk.ID = Bursary2 Then
                  m_Bursary2_BursaryLK = lk
                  Exit For
                End If
              Next
            Else
              For Each lk In BursaryLK
                If lk.ID = Bursary2 Then
                  m_Bursary2_BursaryLK = lk
                  Exit For
                End If
              Next
            End If
          End If
        End If
        Return m_Bursary2_BursaryLK
      End If
      Return Nothing
    End Get
    Set(value As LKBursaryViewModel)
      ' The rules are the same as the Bursary1 setter: the lookup is cached, Bursary2 is written
      ' only when it differs or is unset, and the item or its collection is marked modified.
      m_Bursary2_BursaryLK = value
      If m_Bursary2_BursaryLK IsNot Nothing AndAlso (Bursary2 IsNot Nothing AndAlso Bursary2 <> m_Bursary2_BursaryLK.ID Or Bursary2 Is Nothing) Then
        Bursary2 = m_Bursary2_BursaryLK.ID
        If Attached = True Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property Bursary2_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      ' Returns Nothing when Bursary2 is unset or has no match in the lookup list.
      Return (Bursary2_BursaryLK?.DisplayName)
    End Get
  End Property


  <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
  Public ReadOnly Property Bursary2_BursaryDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(BursaryDsc Value)"
      Return (Bursary2_BursaryLK?.BursaryDsc)
    End Get
  End Property
  Public ReadOnly Property Bursary2_BursaryDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Bursary2_BursaryDsc", result) Then result = EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
      Return result
    End Get
  End Property
  Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode an empty second bursary description hides the field, and other modes
            ' still show it.
            Return If(Bursary2_BursaryDsc = "", False, True)
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblBursary", "Archive")>
  Public ReadOnly Property Bursary2_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' A missing second bursary lookup reads as not archived.
      Return If((Bursary2_BursaryLK?.Archive), False)
    End Get
  End Property
  Public ReadOnly Property Bursary2_Archive_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Bursary2_Archive", result) Then result = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return result
    End Get
  End Property
  Public ReadOnly Property Bursary2_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary2_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ''' <summary>
  ''' Resolves Remission through the same steps as the bursary lookups. The parent card is taken
  ''' directly when its exact type is RemissionViewModel; otherwise a RemissionLK list is searched
  ''' and the match is cached in m_Remission_RemissionLK.
  ''' </summary>
  Public Property Remission_RemissionLK() As LKRemissionViewModel
    Get
      If Remission IsNot Nothing Then
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(RemissionViewModel) Then
          Return DirectCast(ParentCollection.ParentRecordCardViewModel, RemissionViewModel).LKRemissionViewModel
        Else
          ' A missing RemissionLK list returns Nothing before the cache is consulted.
          If ParentCollection IsNot Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then Return Nothing
          If ParentCollection Is Nothing AndAlso RemissionLK Is Nothing Then Return Nothing
          ' The list is searched again only when the cached lookup's ID no longer equals
          ' Remission.
          If m_Remission_RemissionLK Is Nothing OrElse m_Remission_RemissionLK.ID <> Remission Then
            m_Remission_RemissionLK = Nothing
            If ParentCollection IsNot Nothing Then
              For Each lk In ParentCollection.RemissionLK
                If lk.ID = Remission Then
                  m_Remission_RemissionLK = lk
                  Exit For
                End If
              Next
            Else
              For Each lk In RemissionLK
                If lk.ID = Remission Then
                  m_Remission_RemissionLK = lk
                  Exit For
                End If
              Next
            End If
          End If
        End If
        Return m_Remission_RemissionLK
      End If
      Return Nothing
    End Get
    Set(value As LKRemissionViewModel)
      ' Setting Nothing only clears the cache. A non-null lookup with a different ID rewrites
      ' Remission and marks the item or its collection as modified.
      m_Remission_RemissionLK = value
      If m_Remission_RemissionLK IsNot Nothing AndAlso (Remission IsNot Nothing AndAlso Remission <> m_Remission_RemissionLK.ID Or Remission Is Nothing) Then
        Remission = m_Remission_RemissionLK.ID
        If Attached = True Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property Remission_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      ' Returns Nothing when Remission is unset or has no match in the list.
      Return (Remission_RemissionLK?.DisplayName)
    End Get
  End Property


  <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
  Public ReadOnly Property Remission_RemissionDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(RemissionDsc Value)"
      Return (Remission_RemissionLK?.RemissionDsc)
    End Get
  End Property
  Public ReadOnly Property Remission_RemissionDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Remission_RemissionDsc", result) Then result = EnsembleViewModel.GetTextString("RemissionDsc", "Remission")
      Return result
    End Get
  End Property
  Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.RulesForEachViewMode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty remission description hides the field only in View mode.
            Return If(Remission_RemissionDsc = "", False, True)
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
  Public ReadOnly Property Remission_RemissionType() As String
    Get
      ' The design-time sample "P" makes the formatted property below show "Percentage Remission"
      ' in the designer.
      If Bootstrapper.isDesignMode Then Return "P"
      Return (Remission_RemissionLK?.RemissionType)
    End Get
  End Property
  ''' <summary>
  ''' Maps the one-character remission type to display text unless UserGetFormattedValue supplies a
  ''' user value. "P" becomes "Percentage Remission", "V" becomes "Value Remission", and Nothing or
  ''' any other code, such as "X", becomes "".
  ''' </summary>
  Public ReadOnly Property Remission_RemissionType_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("Remission_RemissionType", result) Then
        ' A type of Nothing, as when no remission lookup is resolved, is mapped to "" before the
        ' Select Case is reached.
        If Remission_RemissionType Is Nothing Then
          result = ""
        Else
          Select Case Remission_RemissionType
            Case "P"
              result = "Percentage Remission"
            Case "V"
              result = "Value Remission"
            Case Else
              result = ""
          End Select
        End If
      End If
      Return result
    End Get
  End Property

End Class
