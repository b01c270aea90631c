' Exposes, for one activity plan row, read-only fields taken from its linked service-type and
' debtor lookup objects, each with a caption and a visibility flag for binding. Value getters read
' through ServiceType_ServiceTypeLK or Debtor_DebtorLK, return fixed sample values in design mode,
' and return Nothing when the lookup is absent. Caption getters try a user override through
' UserGetLabelDsc before falling back to a shared text lookup with an English default. Visibility
' getters ask UserCodeCheckVisibility first and apply their own rule only when it answers NotSet.
' Debtor_DebtorLK starts a background fetch whenever the Debtor key and the cached lookup
' disagree, so every debtor-derived getter can trigger that fetch and may see the old or empty
' lookup until the fetch completes.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class ActivityPlanViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Combined LK Properties for ServiceType_ServiceTypeLK.RequestSEN. Gererated from: tblServiceType "

    ''' <summary>
    ''' An explicit False or True from UserCodeCheckVisibility decides the result outright. For
    ''' NotSet, the read-only branch and the fall-through both return True, so this Boolean field
    ''' shows in every view mode. Only an enum value outside the three listed cases reaches the
    ''' final Return False.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestSEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestSEN")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for ServiceType_ServiceTypeLK.RequestPupilSchool. Gererated from: tblServiceType "

    ''' <summary>
    ''' The attribute pairs the property with the RequestPupilSchool column of tblServiceType. The
    ''' designer always sees False. At run time a missing lookup hits Return Nothing, which VB turns
    ''' into the Boolean default False, so an absent service type reads the same as an unset flag.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestPupilSchool")>
    Public ReadOnly Overloads Property ServiceType_RequestPupilSchool() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.RequestPupilSchool
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied caption wins: when UserGetLabelDsc reports True, DefaultValue is returned as
    ''' it stands after that call. Otherwise the caption comes from GetTextString with the English
    ''' text as fallback. The user key carries the ServiceType_ prefix, but the text key is the bare
    ''' column name, so captions for the same column name are shared with other lookups.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_RequestPupilSchool_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestPupilSchool", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("RequestPupilSchool", "Request Pupil School")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as the other Boolean fields. A Boolean has no blank state to test, so
    ''' NotSet yields True in read-only and editable views alike.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_RequestPupilSchool_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestPupilSchool")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for ServiceType_ServiceTypeLK.RequestHasBeenInCare. Gererated from: tblServiceType "

    ''' <summary>
    ''' Design mode gives False. A Nothing lookup also ends as False through the Boolean conversion
    ''' of Return Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestHasBeenInCare")>
    Public ReadOnly Overloads Property ServiceType_RequestHasBeenInCare() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.RequestHasBeenInCare
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the text key RequestHasBeenInCare when no user caption is supplied for
    ''' ServiceType_RequestHasBeenInCare.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_RequestHasBeenInCare_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestHasBeenInCare", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("RequestHasBeenInCare", "Request Has Been In Care")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only an explicit False from the user code, or an unlisted enum value, hides this field.
    ''' NotSet shows it whatever the view mode.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_RequestHasBeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestHasBeenInCare")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for ServiceType_ServiceTypeLK.RequestIsCarer. Gererated from: tblServiceType "

    ''' <summary>
    ''' Reads RequestIsCarer from the service-type lookup. Both design mode and a missing lookup
    ''' produce False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestIsCarer")>
    Public ReadOnly Overloads Property ServiceType_RequestIsCarer() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.RequestIsCarer
        End Get
    End Property

    ''' <summary>
    ''' The user key ServiceType_RequestIsCarer is tried first, then the shared text key
    ''' RequestIsCarer with its English default.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_RequestIsCarer_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestIsCarer", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("RequestIsCarer", "Request Is Carer")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' With NotSet the field is visible in both view modes, because a Boolean value cannot be
    ''' empty.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_RequestIsCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestIsCarer")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for ServiceType_ServiceTypeLK.RequestInterest. Gererated from: tblServiceType "

    ''' <summary>
    ''' Returns the RequestInterest flag of the lookup. False is returned in the designer and when
    ''' no service type is loaded.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestInterest")>
    Public ReadOnly Overloads Property ServiceType_RequestInterest() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.RequestInterest
        End Get
    End Property

    ''' <summary>
    ''' Caption resolution follows the same order as the other labels: user override first, then the
    ''' shared text entry.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_RequestInterest_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestInterest", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("RequestInterest", "Request Interest")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' An explicit True or False from the user code decides. NotSet always yields True.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_RequestInterest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestInterest")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for ServiceType_ServiceTypeLK.RequestNationality. Gererated from: tblServiceType "

    ''' <summary>
    ''' Returns the RequestNationality flag, or False in design mode or without a lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestNationality")>
    Public ReadOnly Overloads Property ServiceType_RequestNationality() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.RequestNationality
        End Get
    End Property

    ''' <summary>
    ''' The shared text key is RequestNationality, with the English text used when no translation
    ''' exists.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_RequestNationality_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestNationality", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("RequestNationality", "Request Nationality")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility here never depends on the value itself. Only the user code can hide the field.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_RequestNationality_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestNationality")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for ServiceType_ServiceTypeLK.DelegateType1. Gererated from: tblServiceType "

    ''' <summary>
    ''' String fields return a bracketed placeholder in the designer, so a bound control shows text.
    ''' At run time they pass the lookup's value through, or Nothing when there is no lookup. The
    ''' attribute carries the column's 50-character limit for editors.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Overloads Property ServiceType_DelegateType1() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType1 Value)"
            End If
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.DelegateType1
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the text key DelegateType1 with the caption Delegate Type 1.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_DelegateType1_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType1", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("DelegateType1", "Delegate Type 1")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean fields, a NotSet answer in a read-only view hides the field when it has
    ''' no value. In any other view mode the field is shown even when empty.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        ' VB's string = operator treats Nothing as equal to an empty string, so
                        ' both an empty value and a missing lookup hide the field here.
                        If ServiceType_DelegateType1 = "" Then
                            Return False
                        End If
                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for ServiceType_ServiceTypeLK.DelegateType2. Gererated from: tblServiceType "

    ''' <summary>
    ''' Same pattern as DelegateType1: a placeholder in the designer, otherwise the lookup's
    ''' DelegateType2, or Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Overloads Property ServiceType_DelegateType2() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType2 Value)"
            End If
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.DelegateType2
        End Get
    End Property

    ''' <summary>
    ''' Uses the user key ServiceType_DelegateType2 first, then the text key DelegateType2.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_DelegateType2_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType2", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("DelegateType2", "Delegate Type 2")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' For NotSet, the field is hidden only in a read-only view with an empty or absent value.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        ' Nothing and an empty string both compare equal to "" here, so a service
                        ' type with no DelegateType2 is hidden in read-only mode.
                        If ServiceType_DelegateType2 = "" Then
                            Return False
                        End If
                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for ServiceType_ServiceTypeLK.DelegateType3. Gererated from: tblServiceType "

    ''' <summary>
    ''' Reads DelegateType3 from the lookup. The attribute records the 50-character limit.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public ReadOnly Overloads Property ServiceType_DelegateType3() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType3 Value)"
            End If
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.DelegateType3
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to Delegate Type 3 when neither a user caption nor a translation is
    ''' found.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_DelegateType3_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType3", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("DelegateType3", "Delegate Type 3")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Editable views keep the field visible whatever its content. Read-only views drop it when it
    ''' is empty.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        ' Reading ServiceType_DelegateType3 here goes through its getter, so in
                        ' design mode the placeholder is non-empty and the field shows.
                        If ServiceType_DelegateType3 = "" Then
                            Return False
                        End If
                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for ServiceType_ServiceTypeLK.DelegateType4. Gererated from: tblServiceType "

    ''' <summary>
    ''' The last of the four delegate type columns, with the same 50-character limit and the same
    ''' fallbacks.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public ReadOnly Overloads Property ServiceType_DelegateType4() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType4 Value)"
            End If
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.DelegateType4
        End Get
    End Property

    ''' <summary>
    ''' Text key DelegateType4, English default Delegate Type 4.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_DelegateType4_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("ServiceType_DelegateType4", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("DelegateType4", "Delegate Type 4")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same blank-hiding rule as the other delegate type fields, applied only for NotSet in
    ''' read-only mode.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        ' Because the designer value is a non-empty placeholder, this test never
                        ' hides the field at design time.
                        If ServiceType_DelegateType4 = "" Then
                            Return False
                        End If
                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for ServiceType_ServiceTypeLK.Archive. Gererated from: tblServiceType "

    ''' <summary>
    ''' Returns the Archive flag of the linked service type. The designer value and a missing lookup
    ''' both read as False.
    ''' </summary>
    <VSEditor("tblServiceType", "Archive")>
    Public ReadOnly Overloads Property ServiceType_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If ServiceType_ServiceTypeLK Is Nothing Then Return Nothing
            Return ServiceType_ServiceTypeLK.Archive
        End Get
    End Property

    ''' <summary>
    ''' The text key and English default are both Archive, so only a translation or a user caption
    ''' changes the displayed word.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_Archive_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("ServiceType_Archive", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' For NotSet the Archive field shows in every view mode, as for the other Boolean fields.
    ''' </summary>
    Public ReadOnly Overloads Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for Debtor_DebtorLK. Gererated from: tblDebtor "
    ''' <summary>
    ''' Debtor holds the nullable key, and m_Debtor_DebtorLK caches the lookup view model for it.
    ''' The getter returns the cached object at once and, when the key is set and the cache is empty
    ''' or has another ID, starts a fetch on the thread pool without awaiting it. For example, with
    ''' Debtor = 7 and a cached ID of 5, the getter returns the ID 5 object now and queues a fetch
    ''' for 7; a later read returns the new object if that fetch succeeded.
    ''' </summary>
    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            ' With no Debtor key nothing is fetched, and whatever is cached is returned unchanged,
            ' even if it came from an earlier key.
            If Debtor IsNot Nothing Then
                If m_Debtor_DebtorLK Is Nothing OrElse (m_Debtor_DebtorLK.ID <> Debtor) Then
                    ' A new proxy is made for each fetch. Every read made while the key and the
                    ' cache disagree starts another task, so repeated bindings can queue several
                    ' fetches for the same key.
                    Dim query As New DebtorProxy
                    System.Threading.Tasks.Task.Run(
                    Async Function() As Task
                        ' Debtor.Value is read when the task runs, not when the getter was called,
                        ' so the key fetched is the one current at that moment.
                        Dim RowData = Await query.DebtorLookupItemAsync(Debtor.Value, False)
                        ' Whichever fetch finishes last sets the field, and nothing checks that
                        ' RowData still belongs to the current Debtor. A failed fetch leaves it.
                        If RowData.Success Then m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = RowData.Model}
                    End Function)
                End If
            End If
            ' This returns before the fetch completes, so the first read after a key change yields
            ' Nothing or the previous debtor's lookup.
            Return m_Debtor_DebtorLK
        End Get
        Set(ByVal value As LKDebtorViewModel)
            ' Assigning stores the object first. Assigning Nothing clears the cache but leaves
            ' Debtor and both Modified flags untouched, so the next read refetches for the
            ' unchanged key.
            m_Debtor_DebtorLK = value
            ' A non-null object whose ID differs from Debtor, or any object while Debtor is
            ' Nothing, pushes its ID into the key. The separate Is Nothing test is needed because
            ' comparing a Nothing key with <> yields Nothing rather than True.
            If m_Debtor_DebtorLK IsNot Nothing AndAlso ((Debtor <> m_Debtor_DebtorLK.ID) OrElse (Debtor Is Nothing)) Then
                Debtor = m_Debtor_DebtorLK.ID
                ' When the item belongs to a collection, the collection's Modified flag is raised
                ' instead of the item's own. Otherwise the item itself is marked modified.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads through the Debtor_DebtorLK getter rather than the field, so reading it can start the
    ''' background fetch. It returns Nothing until a lookup is cached.
    ''' </summary>
    Public ReadOnly Property Debtor_DisplayName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DisplayName
        End Get
    End Property
#End Region

#Region " Combined LK Properties for Debtor_DebtorLK.AccountNo. Gererated from: tblDebtor "

    ''' <summary>
    ''' Like every Debtor_ value getter below, this goes through Debtor_DebtorLK and may trigger a
    ''' fetch. The attribute records the 30-character AccountNo column.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AccountNo Value)"
            End If
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.AccountNo
        End Get
    End Property

    ''' <summary>
    ''' The user key is Debtor_AccountNo, and the shared text key is AccountNo with the caption
    ''' Account No.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_AccountNo_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("Debtor_AccountNo", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("AccountNo", "Account No")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' In read-only mode with NotSet, an empty or absent account number hides the field. Editable
    ''' views always show it.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        ' A debtor still being fetched has a Nothing lookup, so this compares
                        ' equal to "" and hides the field until the lookup arrives.
                        If Debtor_AccountNo = "" Then
                            Return False
                        End If
                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for Debtor_DebtorLK.DebtorStatus. Gererated from: tblDebtor "

    ''' <summary>
    ''' A one-character status code, as the MaxLength of 1 records. The designer value "C" makes the
    ''' formatted text read Closed at design time.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "C"
            End If
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DebtorStatus
        End Get
    End Property

    ''' <summary>
    ''' A user formatter takes precedence. Otherwise "C" gives Closed, "H" gives Held and "N" gives
    ''' Normal, while Nothing and any other code give an empty string. Because Select Case compares
    ''' whole strings, a lower-case or padded code falls into Case Else under the default binary
    ''' comparison.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", DefaultValue) Then
                If Debtor_DebtorStatus Is Nothing Then
                    Return ""
                End If
                Select Case Debtor_DebtorStatus

                    Case "C"
                        Return "Closed"

                    Case "H"
                        Return "Held"

                    Case "N"
                        Return "Normal"
                    Case Else
                        Return ""
                End Select
            Else
                Return DefaultValue
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to the text key DebtorStatus with the English text Debtor Status.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DebtorStatus_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("Debtor_DebtorStatus", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility tests the raw code, not the formatted text. An unrecognised code such as "X"
    ''' keeps the field visible in read-only mode even though Debtor_DebtorStatus_Formatted is empty
    ''' for it.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        If Debtor_DebtorStatus = "" Then
                            Return False
                        End If
                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for Debtor_DebtorLK.DebtAllowance. Gererated from: tblDebtor "

    ''' <summary>
    ''' Returns the debtor's DebtAllowance flag. Design mode and a missing or not-yet-fetched lookup
    ''' both give False.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowance")>
    Public ReadOnly Overloads Property Debtor_DebtAllowance() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DebtAllowance
        End Get
    End Property

    ''' <summary>
    ''' User key Debtor_DebtAllowance first, then the text key DebtAllowance.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DebtAllowance_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowance", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' For NotSet this Boolean field shows in both view modes. Only the user code can hide it.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DebtAllowance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowance")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for Debtor_DebtorLK.DebtAllowanceDate. Gererated from: tblDebtor "

    ''' <summary>
    ''' The designer gets a fixed sample date built with CDate. At run time a missing lookup returns
    ''' a Nullable with no value, not a default date.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Overloads Property Debtor_DebtAllowanceDate() As System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                Return New System.Nullable(Of Date)(CDate("01-Jan-2000"))
            End If
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DebtAllowanceDate
        End Get
    End Property

    ''' <summary>
    ''' A user formatter wins. Otherwise a present date is written with the current UI culture using
    ''' dd-MMM-yy: a two-digit day, the culture's abbreviated month name and a two-digit year. With
    ''' no date or no lookup, DefaultValue is returned as left by the UserGetFormattedValue call.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", DefaultValue) Then
                ' Each use of Debtor_DebtAllowanceDate re-reads the property through
                ' Debtor_DebtorLK rather than keeping a local copy.
                If Debtor_DebtAllowanceDate.HasValue Then
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate.Value)
                End If
                Return DefaultValue
            Else
                Return DefaultValue
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to the text key DebtAllowanceDate and the English text Debt Allowance
    ''' Date.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' The date form of the blank test: in read-only mode with NotSet, a Nullable without a value
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        ' A debtor whose lookup has not arrived also has no date here, so the
                        ' field is hidden until the fetch completes.
                        If Not Debtor_DebtAllowanceDate.HasValue Then
                            Return False
                        End If
                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for Debtor_DebtorLK.DebtAllowanceNotes. Gererated from: tblDebtor "

    ''' <summary>
    ''' Free-text notes of up to 4000 characters are passed through from the debtor lookup
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            End If
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DebtAllowanceNotes
        End Get
    End Property

    ''' <summary>
    ''' User key Debtor_DebtAllowanceNotes, then the shared text key DebtAllowanceNotes.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Empty or absent notes are hidden only for NotSet in a read-only view.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        If Debtor_DebtAllowanceNotes = "" Then
                            Return False
                        End If
                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for Debtor_DebtorLK.DDSortCode. Gererated from: tblDebtor "

    ''' <summary>
    ''' The sort code is kept as a string of up to 8 characters and returned exactly as the lookup
    ''' holds it.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDSortCode Value)"
            End If
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DDSortCode
        End Get
    End Property

    ''' <summary>
    ''' The English fallback keeps DD joined to the next word, reading DDSort Code, because it is
    ''' built from the text key DDSortCode.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DDSortCode_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("Debtor_DDSortCode", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same blank-hiding rule as the other debtor string fields, decided only when the user code
    ''' returns NotSet.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        If Debtor_DDSortCode = "" Then
                            Return False
                        End If
                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for Debtor_DebtorLK.DDAccountNo. Gererated from: tblDebtor "

    ''' <summary>
    ''' An account number string of up to 8 characters, passed through from the debtor lookup, or
    ''' Nothing when there is none.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDAccountNo Value)"
            End If
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DDAccountNo
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to DDAccount No under the text key DDAccountNo.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DDAccountNo_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountNo", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' In a read-only view, a blank or missing account number hides the field. Editable views
    ''' always show it under NotSet.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        If Debtor_DDAccountNo = "" Then
                            Return False
                        End If
                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Combined LK Properties for Debtor_DebtorLK.DDAccountName. Gererated from: tblDebtor "

    ''' <summary>
    ''' An account name of up to 60 characters, read through Debtor_DebtorLK like the other debtor
    ''' fields.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DDAccountName Value)"
            End If
            If Debtor_DebtorLK Is Nothing Then Return Nothing
            Return Debtor_DebtorLK.DDAccountName
        End Get
    End Property

    ''' <summary>
    ''' User key Debtor_DDAccountName first, then the text key DDAccountName with the caption
    ''' DDAccount Name.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DDAccountName_Label As String
        Get
            Dim DefaultValue As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountName", DefaultValue) Then
                Return EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
            Else
                Return DefaultValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user code's True or False overrides everything. For NotSet in read-only mode, a Nothing
    ''' or empty name hides the field, and an unlisted enum value returns False.
    ''' </summary>
    Public ReadOnly Overloads Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")

                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then

                        If Debtor_DDAccountName = "" Then
                            Return False
                        End If
                        Return True

                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

End Class
