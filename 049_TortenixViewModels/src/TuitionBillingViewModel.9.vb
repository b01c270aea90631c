' Exposes fields of the bursary, second bursary, remission and package records linked to a tuition
' billing item as flat read-only properties for binding. Each field comes with a label and a
' visibility flag, and some also have a formatted text. Each value reads through a resolved lookup
' object: Bursary2_BursaryLK, Remission_RemissionLK or Package_PackageLK, or Bursary1_BursaryLK
' for the Bursary1 fields. The bursary and remission lookups are searched in the parent
' collection's lists or the item's own lists and then cached, while the package lookup is loaded
' on a background task. In design mode every value returns a fixed placeholder instead, and the
' file also holds the invoice collection, period text and transaction number used by the billing
' view.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionBillingViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Declarations and Properties "
    'Backing variables 

#End Region

#Region " View Model Properties "

#Region "Outer Referenced Variables - part 1 "
    'Outer Referenced Variable ViewModels

#Region " Bursary1_BursaryDsc "
    ''' <summary>
    ''' In design mode this returns a fixed placeholder so the designer has text to show. Otherwise
    ''' it returns the description of the resolved first bursary, or Nothing when no bursary lookup
    ''' is resolved; the attribute limits the editor to 50 characters.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Return If(Me.Bursary1_BursaryLK Is Nothing, Nothing, Me.Bursary1_BursaryLK.BursaryDsc)
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc can supply a caption through its ByRef argument. When it returns False, the
    ''' caption comes from EnsembleViewModel.GetTextString with the key "BursaryDsc" and the text
    ''' "Bursary".
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Bursary1_BursaryDsc", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility decides first. IsTrue shows the field, while IsFalse and any
    ''' unlisted value hide it. IsOptional shows the field in every non-normal view mode, but in
    ''' NormalView it shows only when there is a description.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
                        ' In Visual Basic, comparing a Nothing string with "" using = gives True,
                        ' so a missing bursary hides the field as well as an empty description.
                        Return If(Me.Bursary1_BursaryDsc = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Bursary1_Archive "
    ''' <summary>
    ''' Returns False both when no bursary is resolved and when the bursary is not archived, so a
    ''' bound view cannot tell these two cases apart.
    ''' </summary>
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(Me.Bursary1_BursaryLK Is Nothing, False, Me.Bursary1_BursaryLK.Archive)
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Bursary1_Archive", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under IsOptional both view-mode branches return True, so only IsFalse or an unlisted
    ''' visibility value hides the Archive flag.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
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
    ''' <summary>
    ''' Resolves the lookup object for the Bursary2 ID. A parent record card of type
    ''' BursaryViewModel takes precedence. Otherwise the cached object is reused while its ID still
    ''' matches, and failing that the matching entry is searched for in the parent collection's
    ''' BursaryLK list, or in the item's own list when the item has no parent collection.
    ''' </summary>
    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            ' With no Bursary2 ID set, the getter skips every branch and returns Nothing at the
            ' end, leaving the cached field untouched.
            If Me.Bursary2 IsNot Nothing Then
                ' GetType Is compares exact types, so a subclass of BursaryViewModel does not take
                ' this branch. When it matches, the card's own lookup is returned without
                ' comparing its ID to Bursary2.
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(BursaryViewModel) Then
                    Return DirectCast(Me.ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    ' A cache hit needs both a cached object and an equal ID. For example, after
                    ' Bursary2 changes from 3 to 5, an object cached with ID 3 fails this test and
                    ' a new search runs.
                    If Not m_Bursary2_BursaryLK Is Nothing AndAlso m_Bursary2_BursaryLK.ID = Me.Bursary2 Then
                        'nothing changed, use the model object already retrieved
                    ElseIf Me.ParentCollection IsNot Nothing Then
                        ' The cache is cleared before the search so that an ID missing from the
                        ' list gives Nothing rather than the previous bursary.
                        m_Bursary2_BursaryLK = Nothing
                        ' This is a linear search that keeps the first entry with a matching ID,
                        ' so any duplicate IDs after it are never chosen.
                        For Each LKbur In Me.ParentCollection.BursaryLK
                            If LKbur.ID = Me.Bursary2 Then
                                m_Bursary2_BursaryLK = LKbur
                                Exit For
                            End If
                        Next
                    Else
                        m_Bursary2_BursaryLK = Nothing
                        ' Without a parent collection, the item searches its own BursaryLK list
                        ' instead.
                        For Each LKbur In Me.BursaryLK
                            If LKbur.ID = Me.Bursary2 Then
                                m_Bursary2_BursaryLK = LKbur
                                Exit For
                            End If
                        Next
                    End If
                    Return m_Bursary2_BursaryLK
                End If
            End If
            Return Nothing
        End Get

        Set(value As LKBursaryViewModel)
            ' The cache always takes the new value, but Bursary2 and the modified flag change only
            ' for a non-null object whose ID differs. Assigning Nothing clears the cache and
            ' leaves the ID as it was, so the next read searches again.
            m_Bursary2_BursaryLK = value
            ' When Bursary2 is Nothing, the lifted <> comparison yields Nothing instead of True.
            ' The HasValue test makes sure the ID is still copied in that case.
            If m_Bursary2_BursaryLK IsNot Nothing AndAlso (Me.Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Not Me.Bursary2.HasValue) Then
                Me.Bursary2 = m_Bursary2_BursaryLK.ID
                ' An attached item marks its parent collection as modified, while a detached item
                ' marks only itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Goes through Bursary2_BursaryLK, so each read can trigger the lookup search described above.
    ''' </summary>
    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return If(Me.Bursary2_BursaryLK Is Nothing, Nothing, Me.Bursary2_BursaryLK.DisplayName)
            End If
        End Get
    End Property

#Region " Bursary2_BursaryDsc "
    ''' <summary>
    ''' Same pattern as the first bursary's description, but read from the second bursary lookup.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Return If(Me.Bursary2_BursaryLK Is Nothing, Nothing, Me.Bursary2_BursaryLK.BursaryDsc)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption is keyed by the Bursary2 property name, so a hook can give it a different
    ''' caption from the first bursary's. The default text is the same for both.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Bursary2_BursaryDsc", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
            End If
        End Get
    End Property

    ''' <summary>
    ''' In NormalView under IsOptional, the field hides when the second bursary has no description
    ''' or cannot be resolved.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
                        Return If(Me.Bursary2_BursaryDsc = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Bursary2_Archive "
    ''' <summary>
    ''' Gives False when no second bursary is resolved.
    ''' </summary>
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(Me.Bursary2_BursaryLK Is Nothing, False, Me.Bursary2_BursaryLK.Archive)
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Bursary2_Archive", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
        End Get
    End Property

    ''' <summary>
    ''' As with the first bursary, IsOptional shows this flag in every view mode.
    ''' </summary>
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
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
    ''' <summary>
    ''' Mirrors Bursary2_BursaryLK, but for the Remission ID. It uses a RemissionViewModel parent
    ''' card and the RemissionLK lists, with the same precedence, caching and first-match search.
    ''' </summary>
    Public Property Remission_RemissionLK As LKRemissionViewModel
        Get
            If Me.Remission IsNot Nothing Then
                ' The exact-type test means only a RemissionViewModel card supplies its lookup
                ' directly, and that lookup is returned without checking its ID.
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(RemissionViewModel) Then
                    Return DirectCast(Me.ParentCollection.ParentRecordCardViewModel, RemissionViewModel).LKRemissionViewModel
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.RemissionLK Is Nothing Then
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.RemissionLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cached remission is reused only while its ID equals Remission. Otherwise
                    ' the cache is cleared and rebuilt from the list.
                    If Not m_Remission_RemissionLK Is Nothing AndAlso m_Remission_RemissionLK.ID = Me.Remission Then
                        'nothing changed, use the model object already retrieved
                    ElseIf Me.ParentCollection IsNot Nothing Then
                        m_Remission_RemissionLK = Nothing
                        For Each LKbur In Me.ParentCollection.RemissionLK
                            If LKbur.ID = Me.Remission Then
                                m_Remission_RemissionLK = LKbur
                                Exit For
                            End If
                        Next
                    Else
                        m_Remission_RemissionLK = Nothing
                        For Each LKbur In Me.RemissionLK
                            If LKbur.ID = Me.Remission Then
                                m_Remission_RemissionLK = LKbur
                                Exit For
                            End If
                        Next
                    End If
                    Return m_Remission_RemissionLK
                End If
            End If
            Return Nothing
        End Get

        Set(value As LKRemissionViewModel)
            ' Setting a remission object copies its ID into Remission and flags modification only
            ' when the ID differs or was unset. Setting Nothing changes only the cache.
            m_Remission_RemissionLK = value
            If m_Remission_RemissionLK IsNot Nothing AndAlso (Me.Remission <> m_Remission_RemissionLK.ID OrElse Not Me.Remission.HasValue) Then
                Me.Remission = m_Remission_RemissionLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gives Nothing whenever no remission lookup resolves.
    ''' </summary>
    Public ReadOnly Property Remission_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return If(Me.Remission_RemissionLK Is Nothing, Nothing, Me.Remission_RemissionLK.DisplayName)
            End If
        End Get
    End Property

#Region " Remission_RemissionDsc "
    ''' <summary>
    ''' The description comes from the resolved remission, with a 50-character editor limit.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property Remission_RemissionDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(RemissionDsc Value)"
            Else
                Return If(Me.Remission_RemissionLK Is Nothing, Nothing, Me.Remission_RemissionLK.RemissionDsc)
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Remission_RemissionDsc", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("RemissionDsc", "Remission")
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
                        Return If(Me.Remission_RemissionDsc = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Remission_RemissionType "
    ''' <summary>
    ''' A one-character code read from the resolved remission. The design-mode value "P" gives the
    ''' designer a code that the formatted property below can map to text.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "P"
            Else
                Return If(Me.Remission_RemissionLK Is Nothing, Nothing, Me.Remission_RemissionLK.RemissionType)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the remission type code into readable text. UserGetFormattedValue takes precedence,
    ''' then the built-in mapping is used.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_Formatted As String
        Get
            Dim strFormattedValue As String = ""
            If Me.UserGetFormattedValue("Remission_RemissionType", strFormattedValue) Then
                Return strFormattedValue
            Else
                ' A missing remission gives an empty string rather than Nothing, so bindings
                ' always receive text.
                If Me.Remission_RemissionType Is Nothing Then
                    Return ""
                Else
                    ' The match is exact and case-sensitive: "P" gives "Percentage Remission", "V"
                    ' gives "Value Remission", and anything else, such as "p", gives "".
                    Select Case Me.Remission_RemissionType
                        Case "P"
                            Return "Percentage Remission"
                        Case "V"
                            Return "Value Remission"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption defaults to "Remission Type" under the key "RemissionType" unless the hook
    ''' supplies one.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Remission_RemissionType", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("RemissionType", "Remission Type")
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
                        ' This tests the raw code, not the formatted text, so an unknown code such
                        ' as "X" stays visible under IsOptional even though it formats to "".
                        Return If(Me.Remission_RemissionType = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Remission_RemissionValue "
    ''' <summary>
    ''' The value is 0 when no remission resolves, so having no remission looks the same as a
    ''' remission whose value is zero.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Return If(Me.Remission_RemissionLK Is Nothing, 0, Me.Remission_RemissionLK.RemissionValue)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A hook-supplied format takes precedence. Otherwise the value is formatted as currency
    ''' whatever the remission type is.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionValue_Formatted As String
        Get
            Dim strFormattedValue As String = ""
            If Me.UserGetFormattedValue("Remission_RemissionValue", strFormattedValue) Then
                Return strFormattedValue
            Else
                ' The "c" format uses the current culture's currency symbol and decimals, so 12.5
                ' shows as "£12.50" under en-GB.
                Return String.Format("{0:c}", Me.Remission_RemissionValue)
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Remission_RemissionValue", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("RemissionValue", "Remission Value")
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
                        ' Under IsOptional in NormalView, a zero value hides the field, and this
                        ' includes the 0 returned when no remission is resolved.
                        Return If(Me.Remission_RemissionValue = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Remission_Archive "
    ''' <summary>
    ''' Gives False when no remission resolves.
    ''' </summary>
    <VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(Me.Remission_RemissionLK Is Nothing, False, Me.Remission_RemissionLK.Archive)
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_Archive_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Remission_Archive", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under IsOptional the Archive flag shows in every view mode.
    ''' </summary>
    Public ReadOnly Property Remission_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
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
    ''' <summary>
    ''' Unlike the bursary and remission lookups, this one never searches a list. It returns the
    ''' cached package straight away, even when that object still belongs to an earlier Package ID,
    ''' and every read made before the load stores a matching object starts another background task.
    ''' </summary>
    Public Property Package_PackageLK As LKPackageViewModel
        Get
            If Me.Package IsNot Nothing Then
                If Not m_Package_PackageLK Is Nothing AndAlso m_Package_PackageLK.ID = Me.Package Then 'nothing changed, use the model object already retrieved
                Else                    'retrieve model object
                    ' The lookup runs on a background task that nobody awaits, so this getter
                    ' never blocks. The result only appears on a later read, after
                    ' EnsurePackage_PackageLKLoaded has stored it.
                    Task.Run(Function() EnsurePackage_PackageLKLoaded())
                End If
            End If
            Return m_Package_PackageLK
        End Get

        Set(value As LKPackageViewModel)
            ' The setter follows the same rules as the bursary and remission setters.
            ' EnsurePackage_PackageLKLoaded storing its result here would also update Package only
            ' if the ID differed.
            m_Package_PackageLK = value
            If m_Package_PackageLK IsNot Nothing AndAlso (Me.Package <> m_Package_PackageLK.ID OrElse Not Me.Package.HasValue) Then
                Me.Package = m_Package_PackageLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The first read after Package changes can give Nothing or the previous package's name,
    ''' because the lookup is still loading.
    ''' </summary>
    Public ReadOnly Property Package_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return If(Me.Package_PackageLK Is Nothing, Nothing, Me.Package_PackageLK.DisplayName)
            End If
        End Get
    End Property

#Region " Package_PackageDsc "
    ''' <summary>
    ''' The package description allows up to 100 characters in the editor, twice the bursary and
    ''' remission limit.
    ''' </summary>
    <VSEditor("tblPackage", "PackageDsc", MaxLength:=100)>
    Public ReadOnly Property Package_PackageDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PackageDsc Value)"
            Else
                Return If(Me.Package_PackageLK Is Nothing, Nothing, Me.Package_PackageLK.PackageDsc)
            End If
        End Get
    End Property

    Public ReadOnly Property Package_PackageDsc_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Package_PackageDsc", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("PackageDsc", "Package")
            End If
        End Get
    End Property

    Public ReadOnly Property Package_PackageDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Package_PackageDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
                        Return If(Me.Package_PackageDsc = "", False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " Package_Debtor "
    ''' <summary>
    ''' The property type is a non-nullable Guid, so when no package is loaded the Nothing branch
    ''' becomes the Guid type's default value, not a null.
    ''' </summary>
    <VSEditor("tblPackage", "Debtor")>
    Public ReadOnly Property Package_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.Package_PackageLK Is Nothing, Nothing, Me.Package_PackageLK.Debtor)
            End If
        End Get
    End Property

    Public ReadOnly Property Package_Debtor_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Package_Debtor", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under IsOptional the debtor is always shown, since a non-null Guid has no empty state to
    ''' test.
    ''' </summary>
    Public ReadOnly Property Package_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Package_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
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
#Region " Package_PupilID "
    ''' <summary>
    ''' Like Package_Debtor, this gives the Guid default when the package lookup has not loaded.
    ''' </summary>
    <VSEditor("tblPackage", "PupilID")>
    Public ReadOnly Property Package_PupilID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.Package_PackageLK Is Nothing, Nothing, Me.Package_PackageLK.PupilID)
            End If
        End Get
    End Property

    Public ReadOnly Property Package_PupilID_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Package_PupilID", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under IsOptional the pupil ID is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Package_PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Package_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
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
#Region " Package_AcademicYear "
    ''' <summary>
    ''' The academic year identifier comes from the package, with the same non-nullable fallback as
    ''' the other Guid fields.
    ''' </summary>
    <VSEditor("tblPackage", "AcademicYear")>
    Public ReadOnly Property Package_AcademicYear As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.Package_PackageLK Is Nothing, Nothing, Me.Package_PackageLK.AcademicYear)
            End If
        End Get
    End Property

    Public ReadOnly Property Package_AcademicYear_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Package_AcademicYear", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under IsOptional the academic year is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Package_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Package_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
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
#Region " Package_InvoiceTransID "
    ''' <summary>
    ''' Because the type is Guid?, a missing package or a package without an invoice transaction
    ''' gives Nothing.
    ''' </summary>
    <VSEditor("tblPackage", "InvoiceTransID")>
    Public ReadOnly Property Package_InvoiceTransID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.Package_PackageLK Is Nothing, Nothing, Me.Package_PackageLK.InvoiceTransID)
            End If
        End Get
    End Property

    Public ReadOnly Property Package_InvoiceTransID_Label As String
        Get
            Dim strLabelDsc As String = ""
            If Me.UserGetLabelDsc("Package_InvoiceTransID", strLabelDsc) Then
                Return strLabelDsc
            Else
                Return EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
        End Get
    End Property

    Public ReadOnly Property Package_InvoiceTransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Package_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsOptional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.NormalView Then
                        ' Under IsOptional in NormalView, the field hides when there is no invoice
                        ' transaction ID, whether because the package has none or the package has
                        ' not loaded.
                        Return If(Me.Package_InvoiceTransID Is Nothing, False, True)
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
#End Region

#Region " Design Mode "

    ''' <summary>
    ''' Builds a throwaway instance for the designer. It has a new empty collection and a new empty
    ''' model, and the literal True is passed to the constructor. Each read builds a new instance.
    ''' </summary>
    Public Shared ReadOnly Property TuitionBillingViewModel_DesignMode As TuitionBillingViewModel
        Get
            Dim vm As New TuitionBillingViewModel(New TuitionBillingViewModelCollection, True)
            Dim model As New TuitionBillingModel
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property
#End Region

#Region "Custom Field/Property Handlers"
    ''' <summary>
    ''' Reads AcademicYearDsc from the billing lookup view model.
    ''' </summary>
    Public ReadOnly Property PeriodDsc As String
        Get
            Return LKTuitionBillingViewModel.AcademicYearDsc
        End Get
    End Property
    ''' <summary>
    ''' The invoice detail collection for this billing item.
    ''' </summary>
    Public Property DLInvoiceViewModelCollection As DLInvoiceViewModelCollection
        Get
            Return m_DLInvoiceViewModelCollection
        End Get
        Set(value As DLInvoiceViewModelCollection)
            ' Change notification is raised only when ChangePropertyValue reports that the stored
            ' collection changed. Only the DLInvoiceViewModelCollection name is raised here.
            If ChangePropertyValue(m_DLInvoiceViewModelCollection, value, "") Then
                RaisePropertyChanged("DLInvoiceViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Invoice detail counts as visible once a collection has been assigned, even if it is empty.
    ''' </summary>
    Public ReadOnly Property InvoiceDetailVisible As Boolean
        Get
            Return Me.DLInvoiceViewModelCollection IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gives 0 when no billing lookup view model is present, otherwise its transaction number.
    ''' </summary>
    Public ReadOnly Property TransNo As Integer
        Get
            Return If(Me.LKTuitionBillingViewModel Is Nothing, 0, Me.LKTuitionBillingViewModel.TransNo)
        End Get
    End Property
#End Region

End Class
