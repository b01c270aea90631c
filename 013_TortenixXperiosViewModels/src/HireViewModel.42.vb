' Exposes, on a hire record, read-only details of the ledger code and the additional information
' form it points to by ID, along with the label, formatted text and visibility flags a view binds
' to. Each detail property first resolves the lookup view model through LedgerCode_LedgerCodeLK or
' AdditionalInformationForm_TortenixFormLK, then reads one member from it, returning Nothing when
' no lookup is found. Resolution tries the owning view model of the parent collection first, then
' the parent collection's lookup list, then the record's own list, and caches the match in a
' backing field. Labels, formatting and visibility go through the UserGetLabelDsc,
' UserGetFormattedValue and UserCodeCheckVisibility hooks before falling back to built-in
' defaults.
Imports Zendevio.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Linq
Imports Microsoft.VisualBasic.FileIO
Imports HtmlAgilityPack

Partial Public Class HireViewModel

#Region "Common Properties"
#Region "LedgerCode"
    ''' <summary>
    ''' Resolves the lookup item whose ID equals LedgerCode. When the parent collection belongs to a
    ''' LedgerCodeViewModel, that owner's own lookup view model is returned without any search.
    ''' Otherwise the search list is the parent collection's LedgerCodeLK, or the record's own
    ''' LedgerCodeLK when there is no parent collection, and the first match is cached in
    ''' m_LedgerCode_LedgerCodeLK.
    ''' </summary>
    Public Property LedgerCode_LedgerCodeLK As LKLedgerCodeViewModel
        Get
            If LedgerCode IsNot Nothing Then
                ' The test is on the exact runtime type, so a class derived from
                ' LedgerCodeViewModel falls through to the list search.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(LedgerCodeViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, LedgerCodeViewModel).LKLedgerCodeViewModel
                Else
                    ' A missing list yields Nothing rather than an error, and the cache is left as
                    ' it is in that case.
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.LedgerCodeLK Is Nothing Then Return Nothing
                    If ParentCollection Is Nothing AndAlso LedgerCodeLK Is Nothing Then Return Nothing
                    ' The cache is reused only while its ID still equals LedgerCode, so changing
                    ' LedgerCode directly makes the next read search again. Example: the cache
                    ' holds ID 7 and LedgerCode becomes 9, so the cache is cleared and the list is
                    ' scanned for 9.
                    If m_LedgerCode_LedgerCodeLK Is Nothing OrElse m_LedgerCode_LedgerCodeLK.ID <> LedgerCode Then
                        ' Clearing first means an ID with no match in the list returns Nothing
                        ' rather than the previous item. The scan then repeats on every read until
                        ' a match appears.
                        m_LedgerCode_LedgerCodeLK = Nothing
                        If ParentCollection IsNot Nothing Then
                            For Each itm In ParentCollection.LedgerCodeLK
                                If itm.ID = LedgerCode Then
                                    m_LedgerCode_LedgerCodeLK = itm
                                    Exit For
                                End If
                            Next
                        Else
                            For Each itm In LedgerCodeLK
                                If itm.ID = LedgerCode Then
                                    m_LedgerCode_LedgerCodeLK = itm
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_LedgerCode_LedgerCodeLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set
            ' The cache is set before LedgerCode, so the getter's ID check then sees a matching
            ' pair and does not search. A Nothing value only clears the cache: LedgerCode keeps
            ' its ID, and the next read resolves it again.
            m_LedgerCode_LedgerCodeLK = Value
            If m_LedgerCode_LedgerCodeLK IsNot Nothing Then
                ' The Is Nothing test makes sure an empty LedgerCode always receives the new ID.
                ' When the IDs already match, nothing is written and no modified flag is raised.
                If LedgerCode <> m_LedgerCode_LedgerCodeLK.ID OrElse LedgerCode Is Nothing Then
                    LedgerCode = m_LedgerCode_LedgerCodeLK.ID
                    ' An attached record reports the change on its parent collection; a detached
                    ' one reports it on itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' In design mode a fixed placeholder is returned and no lookup is resolved.
    ''' </summary>
    Public ReadOnly Property LedgerCode_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' The value is read once into a local, so resolution runs only once per call.
                Dim m_LKvm = LedgerCode_LedgerCodeLK
                If m_LKvm Is Nothing Then
                    Return Nothing
                Else
                    Return m_LKvm.DisplayName
                End If
            End If
        End Get
    End Property
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LedgerCodeDsc Value)"
            Else
                Dim m_LKvm = LedgerCode_LedgerCodeLK
                If m_LKvm Is Nothing Then
                    Return Nothing
                Else
                    Return m_LKvm.LedgerCodeDsc
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the result of UserGetLabelDsc equals Nothing, the label comes from XperiosLanguage,
    ''' keyed by the bare field name rather than the LedgerCode_ prefixed one, with the English text
    ''' as the second argument. Otherwise m_Value, as filled by the hook, is the label.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Label As String
        Get
            Dim m_Value As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeDsc", m_Value) = Nothing Then
                Return XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            Else
                Return m_Value
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the hook's visibility setting to a Boolean. Collapsed returns Nothing, which converts
    ''' to False for a Boolean, and _Visible is True. VisibleIfNotBlank hides the field only in
    ''' Index view when the description is empty. A ledger code that cannot be resolved also gives
    ''' an empty description, so it is hidden there too. Any other setting returns False.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum._Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotBlank
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Index
                            ' In VB a Nothing string compares equal to "", so this test covers
                            ' both a missing and an empty description.
                            If LedgerCode_LedgerCodeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LedgerCodeRef Value)"
            Else
                Dim m_LKvm = LedgerCode_LedgerCodeLK
                If m_LKvm Is Nothing Then
                    Return Nothing
                Else
                    Return m_LKvm.LedgerCodeRef
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Dim m_Value As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeRef", m_Value) = Nothing Then
                Return XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            Else
                Return m_Value
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the same rules as LedgerCode_LedgerCodeDsc_Visible, applied to the reference text.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum._Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotBlank
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Index
                            If LedgerCode_LedgerCodeRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLedgerCode", "LedgerCodeType")>
    Public ReadOnly Property LedgerCode_LedgerCodeType As Integer
        Get
            ' Design mode shows 10, which LedgerCode_LedgerCodeType_Formatted renders as Asset.
            If Bootstrapper.IsDesignMode Then
                Return 10
            Else
                Dim m_LKvm = LedgerCode_LedgerCodeLK
                If m_LKvm Is Nothing Then
                    ' Nothing converts to 0 for an Integer, so an unresolved ledger code reads as
                    ' type 0.
                    Return Nothing
                Else
                    Return m_LKvm.LedgerCodeType
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' A value from UserGetFormattedValue wins. Otherwise the type code maps to a fixed English
    ''' word: 10 gives Asset, 60 gives Income, and any other code gives an empty string, including 0
    ''' for an unresolved ledger code.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Formatted As String
        Get
            Dim m_Value As String = ""
            If UserGetFormattedValue("LedgerCode_LedgerCodeType", m_Value) = Nothing Then
                Select Case LedgerCode_LedgerCodeType
                    Case 10
                        Return "Asset"
                    Case 60
                        Return "Income"
                    Case Else
                        Return ""
                End Select
            Else
                Return m_Value
            End If
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeType_Label As String
        Get
            Dim m_Value As String = ""
            If UserGetLabelDsc("LedgerCode_LedgerCodeType", m_Value) = Nothing Then
                Return XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
            Else
                Return m_Value
            End If
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum._Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotBlank
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Index
                            ' Type 0 counts as blank, so in Index view a record with no resolved
                            ' ledger code hides this field.
                            If LedgerCode_LedgerCodeType = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility here is set per option value rather than per field. With VisibleIfNotBlank there
    ''' is no value to test, so the option is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeType_Asset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Asset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum._Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotBlank
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LedgerCode_LedgerCodeType_Income_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_LedgerCodeType_Income")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum._Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotBlank
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblLedgerCode", "Archive")>
    Public ReadOnly Property LedgerCode_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim m_LKvm = LedgerCode_LedgerCodeLK
                If m_LKvm Is Nothing Then
                    ' Nothing becomes False for a Boolean, so an unresolved ledger code reads as
                    ' not archived.
                    Return Nothing
                Else
                    Return m_LKvm.Archive
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Archive_Label As String
        Get
            Dim m_Value As String = ""
            If UserGetLabelDsc("LedgerCode_Archive", m_Value) = Nothing Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Else
                Return m_Value
            End If
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return Nothing
                Case TortenixCoreEnums.CheckVisibilityEnum._Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotBlank
                    ' The only branch is Case Else, so VisibleIfNotBlank always shows the archive
                    ' flag in every view mode, Index included, because a Boolean is never treated
                    ' as blank here.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "AdditionalInformationForm"
    ''' <summary>
    ''' Same resolution as LedgerCode_LedgerCodeLK, applied to the AdditionalInformationForm ID and
    ''' the TortenixFormLK lists. The cache is m_AdditionalInformationForm_TortenixFormLK.
    ''' </summary>
    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            ' An empty AdditionalInformationForm returns Nothing without touching the cache.
            If AdditionalInformationForm IsNot Nothing Then
                ' The match is on the exact type TortenixFormViewModel. A subclass uses the list
                ' search instead.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(TortenixFormViewModel) Then
                    ' This path returns the owner's own lookup view model and leaves
                    ' m_AdditionalInformationForm_TortenixFormLK unchanged.
                    Return CType(ParentCollection.ParentUpdateableViewModel, TortenixFormViewModel).LKTortenixFormViewModel
                Else
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then Return Nothing
                    If ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then Return Nothing
                    If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
                        If ParentCollection IsNot Nothing Then
                            For Each itm In ParentCollection.TortenixFormLK
                                If itm.ID = AdditionalInformationForm Then
                                    m_AdditionalInformationForm_TortenixFormLK = itm
                                    Exit For
                                End If
                            Next
                        Else
                            For Each itm In TortenixFormLK
                                If itm.ID = AdditionalInformationForm Then
                                    m_AdditionalInformationForm_TortenixFormLK = itm
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_AdditionalInformationForm_TortenixFormLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Assigning an item writes its ID to AdditionalInformationForm only when the ID
            ' differs or the field is empty, then flags the parent collection or this record as
            ' modified. Assigning Nothing only clears the cache.
            m_AdditionalInformationForm_TortenixFormLK = Value
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing Then
                If AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID OrElse AdditionalInformationForm Is Nothing Then
                    AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property AdditionalInformationForm_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Dim m_LKvm = AdditionalInformationForm_TortenixFormLK
                If m_LKvm Is Nothing Then
                    Return Nothing
                Else
                    Return m_LKvm.DisplayName
                End If
            End If
        End Get
    End Property
    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim m_LKvm = AdditionalInformationForm_TortenixFormLK
                If m_LKvm Is Nothing Then
                    ' Nothing converts to False here as well, so an unresolved form reads as not
                    ' archived.
                    Return Nothing
                Else
                    Return m_LKvm.Archive
                End If
            End If
        End Get
    End Property
#End Region

#End Region

End Class
