' Exposes a configuration record's on/off switches as bindable view-model properties, each reading
' and writing the matching Boolean on ItemModel, and for most switches a label, a visibility flag
' and a tooltip for showing it in the UI. Reads return False in design mode or when no ItemModel
' is loaded, and writes are dropped when ItemModel is Nothing. A write goes through
' ChangePropertyValue and raises a change notice only when that call returns True. It then flags
' the model, the parent collection (when Attached) and this view model as modified, and passes the
' pre-write value to PropertyModified. Labels and tooltips prefer user-defined text and fall back
' to language strings keyed by property name, while visibility defers first to
' UserCodeCheckVisibility.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.Net.Http
Imports SkiaSharp
Imports HtmlAgilityPack
Imports Tortenix.Xperios.ViewModels.AttachmentsMenu_SelectListViewModel.AttachmentsMenu_SelectCategoriesViewModelCollection.AttachmentsMenu_SelectCategoriesViewModel
Imports Tortenix.Xperios.Client
Imports VelneNor.SDKCore
Imports VelneNor.SDK
Imports System.IO.Compression
Imports System.Text.Json

Partial Public Class Configuration_SelectSummaryViewModel
    Inherits ListItemBaseViewModel

#Region "Properties"

#Region "UseEthnicGroups"
    ''' <summary>
    ''' The attribute names the tblConfiguration table and the UseEthnicGroups column, the same name
    ''' as the ItemModel member the accessors below read and write.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseEthnicGroups")>
    Public Property UseEthnicGroups As Boolean
        Get
            ' The design-mode check comes before any ItemModel access, so a designer surface gets
            ' False even if a model happens to be set.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseEthnicGroups
            End If
            ' With no ItemModel loaded the switch reads as off, so a blank view shows it unchecked
            ' rather than failing on a null model.
            Return False
        End Get
        Set(value As Boolean)
            ' A write with no ItemModel is discarded entirely: no notice, no modified flags and no
            ' PropertyModified call.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, because after that
                ' call the model may already hold the new value and the previous state could no
                ' longer be reported.
                Dim oldValue = ItemModel.UseEthnicGroups
                ' Only a True result raises the notification; for example, if the flag is already
                ' False, False is assigned and the call returns False, bindings are not notified.
                If ChangePropertyValue(ItemModel.UseEthnicGroups, value, NameOf(UseEthnicGroups)) Then
                    RaisePropertyChanged(NameOf(UseEthnicGroups))
                End If
                ' These bookkeeping steps sit outside the If, so they run even when
                ' ChangePropertyValue reports no change, and re-assigning the current value still
                ' marks the record modified.
                ItemModel.MarkAsModified()
                ' Attached guards the ParentCollection access; a detached item only flags its
                ' model and itself.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified gets the field name and the value read before the write; the Of
                ' Boolean type argument matches the property type and has to follow it if the type
                ' changes.
                PropertyModified(Of Boolean)(NameOf(UseEthnicGroups), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseEthnicGroups_Label As String
        Get
            ' Dsc starts as an empty string and is handed to UserGetLabelDsc, so the label
            ' resolves in two tiers: user text first, then the language table.
            Dim Dsc As String = ""
            ' The True branch does nothing further, so whatever UserGetLabelDsc leaves in Dsc is
            ' returned unchanged; only a False result triggers the language lookup.
            If UserGetLabelDsc(NameOf(UseEthnicGroups), Dsc) Then

            Else
                ' The language key here is the bare property name, while the tooltip uses the name
                ' with _ToolTip appended, so label and tooltip are looked up under different keys.
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UseEthnicGroups), "Use Ethnic Groups")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UseEthnicGroups_Visible As Boolean
        Get
            ' Visibility resolves in order: a Hide or Show verdict from user code decides
            ' outright, and only Notspecified falls through to the ViewMode switch.
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UseEthnicGroups))
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode has only a Case Else, so in every view mode an unspecified verdict
                    ' shows the field; a per-mode rule would go in as a Case above it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when CheckVal is none of Hide, Show or Notspecified; such a value hides
            ' the field.
            Return False
        End Get
    End Property
    Public ReadOnly Property UseEthnicGroups_ToolTip As String
        Get
            ' User-defined tooltip text takes priority; an empty result means none was supplied.
            Dim Tip = UserDefinedToolTip(NameOf(UseEthnicGroups))
            ' In Visual Basic the = comparison with "" is also True for Nothing, so a Nothing
            ' tooltip falls back to the language string as well.
            If Tip = "" Then
                ' The key UseEthnicGroups_ToolTip is distinct from the label key UseEthnicGroups,
                ' so the two texts can be translated separately.
                Tip = XperiosLanguage.GetLanguageString(NameOf(UseEthnicGroups_ToolTip), "Enter Use Ethnic Groups")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UseFaculty"
    <VSEditor("tblConfiguration", "UseFaculty")>
    Public Property UseFaculty As Boolean
        Get
            ' Design mode short-circuits before ItemModel is touched, so UseFaculty is always
            ' False at design time.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseFaculty
            End If
            Return False
        End Get
        Set(value As Boolean)
            ' A value assigned before a model is loaded is lost rather than held for later, since
            ' the whole setter body depends on ItemModel.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.UseFaculty
                ' Worked case: with UseFaculty False and True assigned, oldValue is False,
                ' RaisePropertyChanged runs if ChangePropertyValue returns True, and
                ' PropertyModified later receives False as the old value.
                If ChangePropertyValue(ItemModel.UseFaculty, value, NameOf(UseFaculty)) Then
                    RaisePropertyChanged(NameOf(UseFaculty))
                End If
                ' The model flag, the collection flag and the view-model flag are all set on every
                ' write that finds a model, in that order.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Boolean)(NameOf(UseFaculty), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseFaculty_Label As String
        Get
            Dim Dsc As String = ""
            ' If user label code returns True, the label is whatever it left in Dsc; if it returns
            ' False, the lookup uses key UseFaculty with the English text "Use Faculty".
            If UserGetLabelDsc(NameOf(UseFaculty), Dsc) Then

            Else
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UseFaculty), "Use Faculty")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UseFaculty_Visible As Boolean
        Get
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UseFaculty))
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The mode is evaluated but, with only Case Else present, it cannot change the
                    ' outcome for UseFaculty.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseFaculty_ToolTip As String
        Get
            Dim Tip = UserDefinedToolTip(NameOf(UseFaculty))
            ' An empty or Nothing user tooltip falls back to key UseFaculty_ToolTip with "Enter
            ' Use Faculty".
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString(NameOf(UseFaculty_ToolTip), "Enter Use Faculty")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UseFSM"
    <VSEditor("tblConfiguration", "UseFSM")>
    Public Property UseFSM As Boolean
        Get
            ' Only a loaded model outside design mode yields the stored UseFSM flag; both other
            ' cases read False.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseFSM
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.UseFSM
                ' ChangePropertyValue receives the model member, the new value and the name
                ' "UseFSM", and its Boolean result alone decides whether RaisePropertyChanged
                ' fires.
                If ChangePropertyValue(ItemModel.UseFSM, value, NameOf(UseFSM)) Then
                    RaisePropertyChanged(NameOf(UseFSM))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The old value is reported even when it equals the new one, so a no-op write of
                ' UseFSM still reaches PropertyModified.
                PropertyModified(Of Boolean)(NameOf(UseFSM), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseFSM_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc(NameOf(UseFSM), Dsc) Then

            Else
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UseFSM), "Use FSM")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UseFSM_Visible As Boolean
        Get
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UseFSM))
            ' For UseFSM, Show and Notspecified both give True; only Hide or an unlisted verdict
            ' hides it.
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseFSM_ToolTip As String
        Get
            Dim Tip = UserDefinedToolTip(NameOf(UseFSM))
            If Tip = "" Then
                ' Fallback tooltip key is UseFSM_ToolTip with the English text "Enter Use FSM".
                Tip = XperiosLanguage.GetLanguageString(NameOf(UseFSM_ToolTip), "Enter Use FSM")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UseFunding"
    <VSEditor("tblConfiguration", "UseFunding")>
    Public Property UseFunding As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseFunding
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.UseFunding
                ' Worked case: turning UseFunding from True to False captures True as oldValue
                ' before the call, then sends True to PropertyModified after the flags are set.
                If ChangePropertyValue(ItemModel.UseFunding, value, NameOf(UseFunding)) Then
                    RaisePropertyChanged(NameOf(UseFunding))
                End If
                ItemModel.MarkAsModified()
                ' When not Attached, the parent collection's Modified flag is left as it was,
                ' while the model and this view model are still flagged.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Boolean)(NameOf(UseFunding), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseFunding_Label As String
        Get
            Dim Dsc As String = ""
            ' An empty user label returned with True is still used as is; the language lookup runs
            ' only on a False result.
            If UserGetLabelDsc(NameOf(UseFunding), Dsc) Then

            Else
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UseFunding), "Use Funding")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UseFunding_Visible As Boolean
        Get
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UseFunding))
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' An unlisted visibility verdict for UseFunding makes the field hidden, the same as
            ' Hide.
            Return False
        End Get
    End Property
    Public ReadOnly Property UseFunding_ToolTip As String
        Get
            Dim Tip = UserDefinedToolTip(NameOf(UseFunding))
            ' Nothing or "" from UserDefinedToolTip both lead to the UseFunding_ToolTip lookup.
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString(NameOf(UseFunding_ToolTip), "Enter Use Funding")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UseGenericEmailForSLA"
    <VSEditor("tblConfiguration", "UseGenericEmailForSLA")>
    Public Property UseGenericEmailForSLA As Boolean
        Get
            ' UseGenericEmailForSLA reads False both in design mode and with no model, so the UI
            ' cannot tell those two states from a stored False.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseGenericEmailForSLA
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.UseGenericEmailForSLA
                ' The change notice uses the same name string passed to ChangePropertyValue, so
                ' renaming the property via NameOf keeps both in step.
                If ChangePropertyValue(ItemModel.UseGenericEmailForSLA, value, NameOf(UseGenericEmailForSLA)) Then
                    RaisePropertyChanged(NameOf(UseGenericEmailForSLA))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                ' Modified on this view model is set unconditionally once a model exists,
                ' independent of whether the parent collection was reachable.
                Modified = True
                PropertyModified(Of Boolean)(NameOf(UseGenericEmailForSLA), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseGenericEmailForSLA_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc(NameOf(UseGenericEmailForSLA), Dsc) Then

            Else
                ' The label fallback key is UseGenericEmailForSLA, whose English text is "Use
                ' Generic Email For SLA".
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UseGenericEmailForSLA), "Use Generic Email For SLA")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UseGenericEmailForSLA_Visible As Boolean
        Get
            ' User code is asked with the bare name UseGenericEmailForSLA, not the _Visible
            ' property name.
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UseGenericEmailForSLA))
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseGenericEmailForSLA_ToolTip As String
        Get
            Dim Tip = UserDefinedToolTip(NameOf(UseGenericEmailForSLA))
            If Tip = "" Then
                ' Tooltip lookup key is UseGenericEmailForSLA_ToolTip, with "Enter Use Generic
                ' Email For SLA" as the English text.
                Tip = XperiosLanguage.GetLanguageString(NameOf(UseGenericEmailForSLA_ToolTip), "Enter Use Generic Email For SLA")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UseGenre"
    <VSEditor("tblConfiguration", "UseGenre")>
    Public Property UseGenre As Boolean
        Get
            ' No ItemModel access happens in design mode, so UseGenre needs no model to render in
            ' a designer.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseGenre
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.UseGenre
                ' If ChangePropertyValue returns False for UseGenre, no notice is raised, yet the
                ' lines after the If still flag the record as modified.
                If ChangePropertyValue(ItemModel.UseGenre, value, NameOf(UseGenre)) Then
                    RaisePropertyChanged(NameOf(UseGenre))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified receives "UseGenre" and the pre-write value; later writes each
                ' report their own captured old value.
                PropertyModified(Of Boolean)(NameOf(UseGenre), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseGenre_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc(NameOf(UseGenre), Dsc) Then

            Else
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UseGenre), "Use Genre")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UseGenre_Visible As Boolean
        Get
            ' Hide from user code wins over any ViewMode, so UseGenre can be hidden regardless of
            ' mode.
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UseGenre))
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseGenre_ToolTip As String
        Get
            Dim Tip = UserDefinedToolTip(NameOf(UseGenre))
            If Tip = "" Then
                ' Empty user tooltip for UseGenre resolves to key UseGenre_ToolTip and "Enter Use
                ' Genre".
                Tip = XperiosLanguage.GetLanguageString(NameOf(UseGenre_ToolTip), "Enter Use Genre")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UseGroups"
    <VSEditor("tblConfiguration", "UseGroups")>
    Public Property UseGroups As Boolean
        Get
            ' Design mode and a missing model both give False for UseGroups before any model
            ' member is read.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseGroups
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.UseGroups
                ' Worked case: assigning True while UseGroups is False stores False in oldValue,
                ' and RaisePropertyChanged runs only if ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.UseGroups, value, NameOf(UseGroups)) Then
                    RaisePropertyChanged(NameOf(UseGroups))
                End If
                ItemModel.MarkAsModified()
                ' The Attached check prevents a ParentCollection access on a detached item; an
                ' attached one marks its collection modified as well.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Boolean)(NameOf(UseGroups), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseGroups_Label As String
        Get
            Dim Dsc As String = ""
            ' The label for UseGroups comes from user code when UserGetLabelDsc returns True,
            ' otherwise from key UseGroups with "Use Groups".
            If UserGetLabelDsc(NameOf(UseGroups), Dsc) Then

            Else
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UseGroups), "Use Groups")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UseGroups_Visible As Boolean
        Get
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UseGroups))
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only for a verdict other than the three listed, which leaves UseGroups
            ' hidden.
            Return False
        End Get
    End Property
    Public ReadOnly Property UseGroups_ToolTip As String
        Get
            Dim Tip = UserDefinedToolTip(NameOf(UseGroups))
            If Tip = "" Then
                Tip = XperiosLanguage.GetLanguageString(NameOf(UseGroups_ToolTip), "Enter Use Groups")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UseHasBeenInCare"
    <VSEditor("tblConfiguration", "UseHasBeenInCare")>
    Public Property UseHasBeenInCare As Boolean
        Get
            ' UseHasBeenInCare reads False without touching ItemModel in design mode, and False
            ' when no model is loaded.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseHasBeenInCare
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                ' Capturing the old value before the change keeps the value passed to
                ' PropertyModified as the state before this write.
                Dim oldValue = ItemModel.UseHasBeenInCare
                If ChangePropertyValue(ItemModel.UseHasBeenInCare, value, NameOf(UseHasBeenInCare)) Then
                    RaisePropertyChanged(NameOf(UseHasBeenInCare))
                End If
                ' Marking the model happens even when the value was unchanged, so saving logic
                ' that checks the model flag will see this record as modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Boolean)(NameOf(UseHasBeenInCare), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseHasBeenInCare_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc(NameOf(UseHasBeenInCare), Dsc) Then

            Else
                ' The language key is the property name UseHasBeenInCare; the English label text
                ' is "Use Has Been In Care".
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UseHasBeenInCare), "Use Has Been In Care")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UseHasBeenInCare_Visible As Boolean
        Get
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UseHasBeenInCare))
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows UseHasBeenInCare in every view mode because the inner
                    ' Select has no specific cases.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseHasBeenInCare_ToolTip As String
        Get
            Dim Tip = UserDefinedToolTip(NameOf(UseHasBeenInCare))
            If Tip = "" Then
                ' Tooltip fallback uses key UseHasBeenInCare_ToolTip and "Enter Use Has Been In
                ' Care".
                Tip = XperiosLanguage.GetLanguageString(NameOf(UseHasBeenInCare_ToolTip), "Enter Use Has Been In Care")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UseIsCarer"
    <VSEditor("tblConfiguration", "UseIsCarer")>
    Public Property UseIsCarer As Boolean
        Get
            ' UseIsCarer follows the same read order: design mode first, then the model check,
            ' then the stored flag.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseIsCarer
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.UseIsCarer
                ' ChangePropertyValue gets "UseIsCarer" as the name, and the same name is used for
                ' the notice and for PropertyModified.
                If ChangePropertyValue(ItemModel.UseIsCarer, value, NameOf(UseIsCarer)) Then
                    RaisePropertyChanged(NameOf(UseIsCarer))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' oldValue here is the UseIsCarer value read before ChangePropertyValue, not the
                ' value just assigned.
                PropertyModified(Of Boolean)(NameOf(UseIsCarer), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseIsCarer_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc(NameOf(UseIsCarer), Dsc) Then

            Else
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UseIsCarer), "Use Is Carer")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UseIsCarer_Visible As Boolean
        Get
            ' A Show verdict from user code returns True immediately, so ViewMode is never
            ' consulted for that case.
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UseIsCarer))
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseIsCarer_ToolTip As String
        Get
            Dim Tip = UserDefinedToolTip(NameOf(UseIsCarer))
            If Tip = "" Then
                ' If user code yields Nothing or "", the tooltip is the UseIsCarer_ToolTip
                ' language string with "Enter Use Is Carer".
                Tip = XperiosLanguage.GetLanguageString(NameOf(UseIsCarer_ToolTip), "Enter Use Is Carer")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UseLAC"
    <VSEditor("tblConfiguration", "UseLAC")>
    Public Property UseLAC As Boolean
        Get
            ' With no ItemModel, UseLAC reads False, which a checkbox bound to it shows as
            ' unchecked.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseLAC
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.UseLAC
                ' Worked case: assigning False to a UseLAC that is True captures True, raises the
                ' notice only if ChangePropertyValue returns True, then flags the model and
                ' reports True as the old value.
                If ChangePropertyValue(ItemModel.UseLAC, value, NameOf(UseLAC)) Then
                    RaisePropertyChanged(NameOf(UseLAC))
                End If
                ItemModel.MarkAsModified()
                ' Only attached items propagate the modified state to ParentCollection; all items
                ' set their own Modified flag.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Boolean)(NameOf(UseLAC), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseLAC_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc(NameOf(UseLAC), Dsc) Then

            Else
                ' Key UseLAC with the English text "Use LAC" is used only when UserGetLabelDsc
                ' returns False.
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UseLAC), "Use LAC")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UseLAC_Visible As Boolean
        Get
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UseLAC))
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Unlisted verdicts hide UseLAC, so adding a new visibility value needs its own Case
            ' to show the field.
            Return False
        End Get
    End Property
    Public ReadOnly Property UseLAC_ToolTip As String
        Get
            Dim Tip = UserDefinedToolTip(NameOf(UseLAC))
            If Tip = "" Then
                ' The UseLAC_ToolTip key keeps the tooltip text apart from the UseLAC label text.
                Tip = XperiosLanguage.GetLanguageString(NameOf(UseLAC_ToolTip), "Enter Use LAC")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UseLocalAuthority"
    <VSEditor("tblConfiguration", "UseLocalAuthority")>
    Public Property UseLocalAuthority As Boolean
        Get
            ' UseLocalAuthority returns False in design mode even when a model is present.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseLocalAuthority
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.UseLocalAuthority
                ' The Boolean returned by ChangePropertyValue gates only the change notice; the
                ' modified flags below do not depend on it.
                If ChangePropertyValue(ItemModel.UseLocalAuthority, value, NameOf(UseLocalAuthority)) Then
                    RaisePropertyChanged(NameOf(UseLocalAuthority))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified is the last step, after the model, collection and view-model
                ' flags have been set.
                PropertyModified(Of Boolean)(NameOf(UseLocalAuthority), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseLocalAuthority_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc(NameOf(UseLocalAuthority), Dsc) Then

            Else
                ' Label fallback key UseLocalAuthority pairs with the English text "Use Local
                ' Authority".
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UseLocalAuthority), "Use Local Authority")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UseLocalAuthority_Visible As Boolean
        Get
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UseLocalAuthority))
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified passes through the ViewMode switch, which always returns True
                    ' for UseLocalAuthority.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseLocalAuthority_ToolTip As String
        Get
            Dim Tip = UserDefinedToolTip(NameOf(UseLocalAuthority))
            If Tip = "" Then
                ' Key UseLocalAuthority_ToolTip is used whenever no user tooltip text comes back.
                Tip = XperiosLanguage.GetLanguageString(NameOf(UseLocalAuthority_ToolTip), "Enter Use Local Authority")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UseNationality"
    <VSEditor("tblConfiguration", "UseNationality")>
    Public Property UseNationality As Boolean
        Get
            ' Reads UseNationality from the model only outside design mode and only when a model
            ' is loaded.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UseNationality
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.UseNationality
                ' Worked case: a repeated True assignment to UseNationality still runs
                ' MarkAsModified and PropertyModified, even though the notice depends on
                ' ChangePropertyValue returning True.
                If ChangePropertyValue(ItemModel.UseNationality, value, NameOf(UseNationality)) Then
                    RaisePropertyChanged(NameOf(UseNationality))
                End If
                ItemModel.MarkAsModified()
                ' A detached item skips the collection flag but still flags its model and itself.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Boolean)(NameOf(UseNationality), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UseNationality_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc(NameOf(UseNationality), Dsc) Then

            Else
                ' Text from user code wins; otherwise key UseNationality supplies the label with
                ' "Use Nationality".
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UseNationality), "Use Nationality")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UseNationality_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is asked with the name UseNationality, and its verdict
            ' decides before ViewMode.
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UseNationality))
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property UseNationality_ToolTip As String
        Get
            Dim Tip = UserDefinedToolTip(NameOf(UseNationality))
            If Tip = "" Then
                ' Fallback tooltip key is UseNationality_ToolTip with "Enter Use Nationality".
                Tip = XperiosLanguage.GetLanguageString(NameOf(UseNationality_ToolTip), "Enter Use Nationality")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UsePronouns"
    <VSEditor("tblConfiguration", "UsePronouns")>
    Public Property UsePronouns As Boolean
        Get
            ' UsePronouns gives False in design mode and when ItemModel is Nothing.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UsePronouns
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.UsePronouns
                ' As with the other switches, the notice for UsePronouns depends only on
                ' ChangePropertyValue returning True.
                If ChangePropertyValue(ItemModel.UsePronouns, value, NameOf(UsePronouns)) Then
                    RaisePropertyChanged(NameOf(UsePronouns))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The value read before the write goes to PropertyModified under the name
                ' UsePronouns.
                PropertyModified(Of Boolean)(NameOf(UsePronouns), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UsePronouns_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc(NameOf(UsePronouns), Dsc) Then

            Else
                ' Label key UsePronouns with English text "Use Pronouns" is used when user code
                ' supplies no label.
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UsePronouns), "Use Pronouns")
            End If
            Return Dsc
        End Get
    End Property
    Public ReadOnly Property UsePronouns_Visible As Boolean
        Get
            Dim CheckVal = UserCodeCheckVisibility(NameOf(UsePronouns))
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' A verdict outside Hide, Show and Notspecified hides UsePronouns.
            Return False
        End Get
    End Property
    Public ReadOnly Property UsePronouns_ToolTip As String
        Get
            Dim Tip = UserDefinedToolTip(NameOf(UsePronouns))
            If Tip = "" Then
                ' Key UsePronouns_ToolTip with "Enter Use Pronouns" fills an empty user tooltip.
                Tip = XperiosLanguage.GetLanguageString(NameOf(UsePronouns_ToolTip), "Enter Use Pronouns")
            End If
            Return Tip
        End Get
    End Property
#End Region

#Region "UsePupilExams"
    <VSEditor("tblConfiguration", "UsePupilExams")>
    Public Property UsePupilExams As Boolean
        Get
            ' UsePupilExams reads False in design mode and with no model, like the other switches.
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.UsePupilExams
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                ' The pre-write UsePupilExams value is held here so PropertyModified can report it
                ' after the flags are set.
                Dim oldValue = ItemModel.UsePupilExams
                If ChangePropertyValue(ItemModel.UsePupilExams, value, NameOf(UsePupilExams)) Then
                    RaisePropertyChanged(NameOf(UsePupilExams))
                End If
                ' Marking happens whether or not ChangePropertyValue reported a change, so any
                ' write with a model present flags the record.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Boolean)(NameOf(UsePupilExams), oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property UsePupilExams_Label As String
        Get
            Dim Dsc As String = ""
            ' The label comes from user code on a True result, otherwise from key UsePupilExams.
            If UserGetLabelDsc(NameOf(UsePupilExams), Dsc) Then

            Else
                ' "Use Pupil Exams" is the English text supplied with the UsePupilExams key.
                Dsc = XperiosLanguage.GetLanguageString(NameOf(UsePupilExams), "Use Pupil Exams")
            End If
            Return Dsc
        End Get
    End Property
#End Region

#End Region

End Class
