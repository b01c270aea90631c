' Exposes, for data binding, read-only copies of fields from the discount code, bursary and VAT
' code lookup records linked to an audition applicant. Most fields come as a set of three
' properties: the value, a _Label text and a _Visible flag. The bursary and VAT lookups are found
' by matching the record's stored ID against a lookup list held by ParentCollection, or by the
' record itself when it has no collection, and the match is cached in a private field. Each value
' property returns a fixed placeholder in design mode. Each returns Nothing (or the type default)
' when no lookup record is found. Setting a lookup property writes its ID back to the stored
' foreign key and marks the record or its collection as modified.
#If DEBUG Then
Imports System.Diagnostics
#End If

#If iOS Then
Imports Foundation
#End If

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Imports Tortenix.DataProxy
Imports Tortenix.ViewModels.CommonViewModels

Imports Zendevio.DataProxy

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Model foreign lookup attributes"

#Region "Private Field Declarations - for foreign lookups"
    ''' <summary>
    ''' Cache for the bursary record matching Bursary1; the getter rescans the lookup list whenever
    ''' this is Nothing or its ID no longer equals Bursary1.
    ''' </summary>
    Private m_Bursary1_BursaryLK As LKBursaryViewModel
    ''' <summary>
    ''' Cache for the bursary record matching Bursary2, kept valid the same way against Bursary2.
    ''' </summary>
    Private m_Bursary2_BursaryLK As LKBursaryViewModel
    ''' <summary>
    ''' Cache for the VAT code record matching VATCode; the VATCode_VATCodeLK getter compares its ID
    ''' with VATCode on every read.
    ''' </summary>
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel
#End Region

#End Region

#Region "New Property Definitions"

    ' Discount code definition
    <VSEditor("tblDiscountCode", "ServiceType")>
    Public ReadOnly Property DiscountCodeID_ServiceType As Guid?
        Get
            ' In design mode the editor has no loaded lookup, so a fixed placeholder Guid is
            ' returned to keep bound controls populated.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' With no linked discount code the nullable result is Nothing, which the matching
            ' _Visible property treats as empty in table view.
            If DiscountCodeID_DiscountCodeLK Is Nothing Then
                Return Nothing
            End If
            Return DiscountCodeID_DiscountCodeLK.ServiceType
        End Get
    End Property
    ''' <summary>
    ''' Uses the user's label override when UserGetLabelDsc reports one through lRes; otherwise it
    ''' asks EnsembleViewModel.GetTextString with the field key and an English fallback.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ServiceType_Label As String
        Get
            Dim lRes As String = ""
            ' UserGetLabelDsc fills lRes by reference, so lRes is read only on the branch where
            ' the call returned True.
            If Not UserGetLabelDsc("DiscountCodeID_ServiceType", lRes) Then
                Return EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            Else
                Return lRes
            End If
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided by the user code first: visNo hides, visYes shows, and visAuto applies
    ''' the empty-value rule below.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ServiceType_Visible As Boolean
        Get
            ' Any result other than the three listed values falls through the Select and reaches
            ' the final Return False, hiding the field.
            Select Case UserCodeCheckVisibility("DiscountCodeID_ServiceType")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    ' Only table view hides empty values, so a blank column is dropped from the
                    ' grid; in any other view mode visAuto always shows the field.
                    If ViewMode = ViewModeEnum.TableView Then
                        If DiscountCodeID_ServiceType Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value none of the cases match.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same pass-through pattern as DiscountCodeID_ServiceType, reading ActivitySection from the
    ''' linked discount code.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ActivitySection")>
    Public ReadOnly Property DiscountCodeID_ActivitySection As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If DiscountCodeID_DiscountCodeLK Is Nothing Then
                Return Nothing
            End If
            Return DiscountCodeID_DiscountCodeLK.ActivitySection
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_ActivitySection", lRes) Then
                Return EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
            Else
                Return lRes
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    If ViewMode = ViewModeEnum.TableView Then
                        If DiscountCodeID_ActivitySection Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Pass-through of the discount code's ActivityLevel, with the same design-mode placeholder and
    ''' Nothing when no discount code is linked.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ActivityLevel")>
    Public ReadOnly Property DiscountCodeID_ActivityLevel As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If DiscountCodeID_DiscountCodeLK Is Nothing Then
                Return Nothing
            End If
            Return DiscountCodeID_DiscountCodeLK.ActivityLevel
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_ActivityLevel", lRes) Then
                Return EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
            Else
                Return lRes
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    If ViewMode = ViewModeEnum.TableView Then
                        If DiscountCodeID_ActivityLevel Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Pass-through of the discount code's Audition value; its _Visible property hides it in table
    ''' view when this is Nothing.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Audition")>
    Public ReadOnly Property DiscountCodeID_Audition As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If DiscountCodeID_DiscountCodeLK Is Nothing Then
                Return Nothing
            End If
            Return DiscountCodeID_DiscountCodeLK.Audition
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Audition_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_Audition", lRes) Then
                Return EnsembleViewModel.GetTextString("Audition", "Audition")
            Else
                Return lRes
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    If ViewMode = ViewModeEnum.TableView Then
                        If DiscountCodeID_Audition Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Pass-through of the discount code's ExamSession, following the same null and design-mode
    ''' rules as the other DiscountCodeID_ properties.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ExamSession")>
    Public ReadOnly Property DiscountCodeID_ExamSession As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If DiscountCodeID_DiscountCodeLK Is Nothing Then
                Return Nothing
            End If
            Return DiscountCodeID_DiscountCodeLK.ExamSession
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ExamSession_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_ExamSession", lRes) Then
                Return EnsembleViewModel.GetTextString("ExamSession", "Exam Session")
            Else
                Return lRes
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    If ViewMode = ViewModeEnum.TableView Then
                        If DiscountCodeID_ExamSession Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Pass-through of the discount code's EventID; the label fallback text is "Event ID".
    ''' </summary>
    <VSEditor("tblDiscountCode", "EventID")>
    Public ReadOnly Property DiscountCodeID_EventID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If DiscountCodeID_DiscountCodeLK Is Nothing Then
                Return Nothing
            End If
            Return DiscountCodeID_DiscountCodeLK.EventID
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_EventID_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_EventID", lRes) Then
                Return EnsembleViewModel.GetTextString("EventID", "Event ID")
            Else
                Return lRes
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    If ViewMode = ViewModeEnum.TableView Then
                        If DiscountCodeID_EventID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Boolean pass-through: in design mode and when no discount code is linked the result is
    ''' False, because Return Nothing in a Boolean property gives the type default.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Archive")>
    Public ReadOnly Property DiscountCodeID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If DiscountCodeID_DiscountCodeLK Is Nothing Then
                Return Nothing
            End If
            Return DiscountCodeID_DiscountCodeLK.Archive
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Archive_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("DiscountCodeID_Archive", lRes) Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            Else
                Return lRes
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the Guid fields, visAuto never hides Archive: both the table-view branch and the
    ''' other branch return True, since a False flag is not treated as empty.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    If ViewMode = ViewModeEnum.TableView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Resolves Bursary1 to its bursary lookup record. A BursaryViewModel parent card takes
    ''' precedence; after that comes the cached match, then a linear scan of the lookup list.
    ''' </summary>
    Public Property Bursary1_BursaryLK As LKBursaryViewModel
        Get
            ' An empty foreign key means no bursary, so nothing is looked up and the cache is left
            ' untouched.
            If Bursary1 Is Nothing Then Return Nothing
            ' Added code to get parent
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing Then
                ' When the owning collection belongs to a bursary record card, that card's own
                ' lookup model is returned directly, without comparing its ID with Bursary1.
                If ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(BursaryViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
                End If
            End If

            ' The list used is ParentCollection.BursaryLK when the record sits in a collection,
            ' otherwise the record's own BursaryLK; if the chosen list is Nothing there is nothing
            ' to match.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                Return Nothing
            End If
            ' Cache check: if Bursary1 changed from H to G, the cached item with ID H fails this
            ' test, is cleared, and the scan below caches the item with ID G.
            If m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Bursary1 Then
                m_Bursary1_BursaryLK = Nothing
                If ParentCollection IsNot Nothing Then
                    ' Linear scan; the first item whose ID equals Bursary1 wins. If none matches,
                    ' the cache stays Nothing and the next read scans again.
                    For Each lItem In ParentCollection.BursaryLK
                        If lItem.ID = Bursary1 Then
                            m_Bursary1_BursaryLK = lItem
                            Exit For
                        End If
                    Next
                Else
                    ' Same scan against the record's own lookup list, used only when the record
                    ' has no parent collection.
                    For Each lItem In BursaryLK
                        If lItem.ID = Bursary1 Then
                            m_Bursary1_BursaryLK = lItem
                            Exit For
                        End If
                    Next
                End If
            End If
            ' Returns the cached item, which is Nothing when the list held no record with the
            ' stored ID.
            Return m_Bursary1_BursaryLK
        End Get
        Set(ByVal value As LKBursaryViewModel)
            ' The cache is assigned before any check, so setting Nothing clears it but leaves
            ' Bursary1 as it was; the next get then re-resolves from Bursary1.
            m_Bursary1_BursaryLK = value
            If m_Bursary1_BursaryLK IsNot Nothing Then
                ' When Bursary1 is Nothing, the <> comparison yields Nothing, so the explicit Is
                ' Nothing test makes sure an empty key still gets the new ID.
                If Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Bursary1 Is Nothing Then
                    Bursary1 = m_Bursary1_BursaryLK.ID
                    ' An attached record reports the change through its collection's Modified
                    ' flag; a detached one sets its own.
                    If Attached Then ParentCollection.Modified = True Else Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Display text of the resolved Bursary1 record, going through Bursary1_BursaryLK so the cache
    ''' and parent-card rules apply.
    ''' </summary>
    Public ReadOnly Property Bursary1_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' Each read of Bursary1_BursaryLK repeats the parent check and ID comparison, so this
            ' property always reflects the current Bursary1.
            If Bursary1_BursaryLK Is Nothing Then
                Return Nothing
            End If
            Return Bursary1_BursaryLK.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' Bursary description from the resolved Bursary1 record; MaxLength 50 matches the tblBursary
    ''' column named in the attribute.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BursaryDsc Value)"
            End If
            If Bursary1_BursaryLK Is Nothing Then
                Return Nothing
            End If
            Return Bursary1_BursaryLK.BursaryDsc
        End Get
    End Property
    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("Bursary1_BursaryDsc", lRes) Then
                Return EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
            Else
                Return lRes
            End If
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the Bursary1 description; in table view visAuto hides it when the description
    ''' is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    If ViewMode = ViewModeEnum.TableView Then
                        ' In VB a Nothing string compares equal to "", so an unresolved bursary
                        ' also hides the column here.
                        If Bursary1_BursaryDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Archive flag of the Bursary1 record; with no resolved record the Boolean result is False.
    ''' </summary>
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If Bursary1_BursaryLK Is Nothing Then
                Return Nothing
            End If
            Return Bursary1_BursaryLK.Archive
        End Get
    End Property
    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("Bursary1_Archive", lRes) Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            Else
                Return lRes
            End If
        End Get
    End Property
    ''' <summary>
    ''' visAuto shows this flag in every view mode, because both branches return True.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_Archive")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    If ViewMode = ViewModeEnum.TableView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Bursary2 resolution mirrors Bursary1_BursaryLK exactly, using Bursary2 and its own cache
    ''' field m_Bursary2_BursaryLK.
    ''' </summary>
    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            ' An empty Bursary2 yields Nothing before the parent card or the lists are consulted.
            If Bursary2 Is Nothing Then Return Nothing
            ' Added code to get parent
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing Then
                If ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(BursaryViewModel) Then
                    ' A BursaryViewModel parent card gives its own lookup for Bursary2 as well, so
                    ' both bursary slots resolve to the same record in that case.
                    Return CType(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
                End If
            End If

            If ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                Return Nothing
            End If
            ' The cache is reused only while its ID still equals Bursary2; otherwise it is cleared
            ' and rebuilt from the chosen list.
            If m_Bursary2_BursaryLK Is Nothing OrElse m_Bursary2_BursaryLK.ID <> Bursary2 Then
                m_Bursary2_BursaryLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each lItem In ParentCollection.BursaryLK
                        If lItem.ID = Bursary2 Then
                            m_Bursary2_BursaryLK = lItem
                            Exit For
                        End If
                    Next
                Else
                    For Each lItem In BursaryLK
                        If lItem.ID = Bursary2 Then
                            m_Bursary2_BursaryLK = lItem
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_Bursary2_BursaryLK
        End Get
        Set(ByVal value As LKBursaryViewModel)
            ' Setting Nothing clears only the cache; Bursary2 keeps its value.
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing Then
                ' Same rule as Bursary1: a Nothing key is explicitly treated as different so it
                ' receives the new ID.
                If Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Bursary2 Is Nothing Then
                    Bursary2 = m_Bursary2_BursaryLK.ID
                    If Attached Then ParentCollection.Modified = True Else Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Display text of the Bursary2 record, Nothing when no match is found.
    ''' </summary>
    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            If Bursary2_BursaryLK Is Nothing Then
                Return Nothing
            End If
            Return Bursary2_BursaryLK.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' Bursary description of the Bursary2 record, or a placeholder string in design mode.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BursaryDsc Value)"
            End If
            If Bursary2_BursaryLK Is Nothing Then
                Return Nothing
            End If
            Return Bursary2_BursaryLK.BursaryDsc
        End Get
    End Property
    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("Bursary2_BursaryDsc", lRes) Then
                Return EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
            Else
                Return lRes
            End If
        End Get
    End Property
    ''' <summary>
    ''' visAuto hides the Bursary2 description in table view when it resolves to Nothing or "".
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    If ViewMode = ViewModeEnum.TableView Then
                        If Bursary2_BursaryDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Archive flag of the Bursary2 record, False when unresolved.
    ''' </summary>
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' Return Nothing here yields False, not an empty value, because the property type is
            ' Boolean.
            If Bursary2_BursaryLK Is Nothing Then
                Return Nothing
            End If
            Return Bursary2_BursaryLK.Archive
        End Get
    End Property
    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("Bursary2_Archive", lRes) Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            Else
                Return lRes
            End If
        End Get
    End Property
    ''' <summary>
    ''' As with the other Archive flags, visAuto keeps this visible in every view mode.
    ''' </summary>
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_Archive")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    If ViewMode = ViewModeEnum.TableView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Resolves VATCode to its VAT code lookup record, using the same order as the bursary
    ''' properties: parent card, then cache, then a scan of the collection's or the record's
    ''' VATCodeLK.
    ''' </summary>
    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            ' Added code to get parent
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing Then
                ' A VATCodeViewModel parent card returns its own lookup model. No empty-key test
                ' comes first here, unlike the bursary getters.
                If ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(VATCodeViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, VATCodeViewModel).LKVATCodeViewModel
                End If
            End If

            ' The choice of list depends only on whether ParentCollection exists; a Nothing list
            ' ends resolution with Nothing.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.VATCodeLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso VATCodeLK Is Nothing Then
                Return Nothing
            End If
            ' Rescan is triggered by an empty cache or an ID mismatch; the first item in the list
            ' whose ID equals VATCode is cached.
            If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                m_VATCode_VATCodeLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each lItem In ParentCollection.VATCodeLK
                        If lItem.ID = VATCode Then
                            m_VATCode_VATCodeLK = lItem
                            Exit For
                        End If
                    Next
                Else
                    For Each lItem In VATCodeLK
                        If lItem.ID = VATCode Then
                            m_VATCode_VATCodeLK = lItem
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_VATCode_VATCodeLK
        End Get
        Set(ByVal value As LKVATCodeViewModel)
            ' Assigning Nothing clears the cache only; VATCode keeps its stored value.
            m_VATCode_VATCodeLK = value
            ' The key is written only for a non-null value whose ID differs from VATCode, so
            ' re-setting the same record does not raise a modification.
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
                VATCode = m_VATCode_VATCodeLK.ID
                ' The change is flagged on the collection when attached, otherwise on the record
                ' itself.
                If Attached Then ParentCollection.Modified = True Else Modified = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Display text of the resolved VAT code, read through VATCode_VATCodeLK on every call.
    ''' </summary>
    Public ReadOnly Property VATCode_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            If VATCode_VATCodeLK Is Nothing Then
                Return Nothing
            End If
            Return VATCode_VATCodeLK.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' VAT code description, capped at 30 characters by the tblVATCode column named in the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(VATCodeDsc Value)"
            End If
            If VATCode_VATCodeLK Is Nothing Then
                Return Nothing
            End If
            Return VATCode_VATCodeLK.VATCodeDsc
        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("VATCode_VATCodeDsc", lRes) Then
                Return EnsembleViewModel.GetTextString("VATCodeDsc", "VATCode")
            Else
                Return lRes
            End If
        End Get
    End Property
    ''' <summary>
    ''' visAuto hides the VAT description in table view when it is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    If ViewMode = ViewModeEnum.TableView Then
                        If VATCode_VATCodeDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The rate is a Single, so an unresolved VAT code returns 0; design mode returns 1.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Single
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            End If
            ' Return Nothing in a Single property gives 0, so an unresolved code and a zero rate
            ' cannot be told apart here.
            If VATCode_VATCodeLK Is Nothing Then
                Return Nothing
            End If
            Return VATCode_VATCodeLK.VATRate
        End Get
    End Property
    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("VATCode_VATRate", lRes) Then
                Return EnsembleViewModel.GetTextString("VATRate", "VATRate")
            Else
                Return lRes
            End If
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the VAT rate, driven by the user code result.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case CheckVisibilityEnum.visNo
                    Return False
                Case CheckVisibilityEnum.visYes
                    Return True
                Case CheckVisibilityEnum.visAuto
                    If ViewMode = ViewModeEnum.TableView Then
                        ' A rate of exactly 0 counts as empty in table view; this also covers the
                        ' case where no VAT code is resolved.
                        If VATCode_VATRate = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Archive flag of the resolved VAT code, False in design mode or when no match is found.
    ''' </summary>
    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If VATCode_VATCodeLK Is Nothing Then
                Return Nothing
            End If
            Return VATCode_VATCodeLK.Archive
        End Get
    End Property
    ''' <summary>
    ''' Label for the VAT code Archive flag: the user's override, else the shared "Archive" text.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim lRes As String = ""
            If Not UserGetLabelDsc("VATCode_Archive", lRes) Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            Else
                Return lRes
            End If
        End Get
    End Property
#End Region

End Class
