' Wraps one TuitionApplicant_SelectPupilSummaryModel row as a bindable list item that lives inside
' a TuitionApplicant_SelectPupilSummaryViewModelCollection. Each model field is exposed as a
' property, and most fields also get label, visibility and tooltip companions; some add formatted
' text or a checkbox. Reads go straight to ItemModel, return fixed samples while IsDesignMode is
' set, and return type defaults when no model is attached. Every value setter runs the same order
' of steps: capture the old value, apply the new one through ChangePropertyValue, notify only on a
' real change, then flag the model, the attached collection and this view model as modified and
' report the old value through PropertyModified. Labels, visibility and tooltips ask user hooks
' first and fall back to coded defaults.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' List-item view model for the summary grid. It must be built with its owning collection, because
''' ParentCollection, the two parent view model lookups and the collection's Modified flag all
''' resolve through that collection.
''' </summary>
Public Class TuitionApplicant_SelectPupilSummaryViewModel
    Inherits ListItemBaseViewModel

#Region "ItemModel specific getters/ setters and Properties"

#Region "Validated Properties / steup Properties/ Individual save Properties"

    ''' <summary>
    ''' Exposes the base ParentListCollection typed as the summary collection. The constructor does
    ''' not assign it while IsDesignMode is true, so code that dereferences it must allow for
    ''' Nothing; the two parent lookups near the end of the class already check for that.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As TuitionApplicant_SelectPupilSummaryViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase that every field property reads and writes through. Swapping the
    ''' model swaps every value shown, and this accessor raises no notification of its own when that
    ''' happens.
    ''' </summary>
    Public Property ItemModel() As TuitionApplicant_SelectPupilSummaryModel
        '    Y Get the attached model specific to this ViewModel
        '    N must queue a read of the ItemModel
        '    N must return some form of default while waiting.
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As TuitionApplicant_SelectPupilSummaryModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Guid key of the academic year. The getter checks three cases in order: a fixed sample in
    ''' design mode, then the model's value, then Nothing. For a non-nullable Guid, Nothing is the
    ''' type's default value rather than a null.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property AcademicYear() As Guid
        Get

#Disable Warning CS0436

            ' Design-time surfaces get a sample value so the layout can be previewed without data.
            ' This check runs before the model check, so an attached model is ignored while
            ' IsDesignMode is true.
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            End If

            Return Nothing
        End Get

        Set(ByVal value As Guid)

            ' Without an attached model the assignment is dropped silently. No notification is
            ' raised, no modified flag is set and PropertyModified is not called, so the caller
            ' gets no sign that the value was lost.
            If ItemModel Is Nothing Then
                Return
            End If

            ' The prior value must be read before ChangePropertyValue stores the new one, because
            ' PropertyModified at the end of the setter reports the value as it was before the
            ' change.
            Dim startValue As Guid = ItemModel.AcademicYear
            ' ChangePropertyValue gets the model field, the incoming value and the property name,
            ' and returns whether the stored value actually differs. Only that result controls the
            ' PropertyChanged event below; the modified-flag steps that follow do not check it.
            Dim changed As Boolean = ChangePropertyValue(ItemModel.AcademicYear, value, NameOf(AcademicYear))

            If changed = True Then
                ' Only the value itself is announced. AcademicYear_Visible does not depend on this
                ' value, and neither does the label or the tooltip, so no companion property needs
                ' re-raising here.
                RaisePropertyChanged(NameOf(AcademicYear))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ' This flag and the ones around it are set whether or not ChangePropertyValue
                ' reported a change. Assigning an identical value therefore still leaves the
                ' model, the collection and this view model marked as modified.
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of Guid)(NameOf(AcademicYear), startValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The label comes from the UserGetLabelDsc hook when it returns True, in which case the hook
    ''' fills lblDsc through its second argument. Otherwise XperiosLanguage supplies the text for
    ''' the key "AcademicYear", and "Academic Year" is passed along with that key.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get

            ' lblDsc starts as an empty string so that a hook that returns True without assigning
            ' anything yields an empty label rather than Nothing.
            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(AcademicYear), lblDsc) = False Then
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(AcademicYear), "Academic Year")
            End If

            Return lblDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in layers. A user rule from UserCodeCheckVisibility can force the
    ''' field hidden or shown, and only UseCodedVisibility falls through to the view-mode logic. Any
    ''' enum value not listed hides the field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(AcademicYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    ' Both view-mode branches are empty here, so DataEntryMode, ReadOnlyMode and
                    ' any other mode all reach Return True. Unlike most fields in this class,
                    ' AcademicYear stays visible in read-only mode whatever value it holds.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                    End Select


                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes from UserDefinedToolTip under the key "AcademicYear". If the result is
    ''' empty, a fixed English prompt is used instead. VB's = treats a Nothing string as equal to
    ''' "", so a hook that returns Nothing also gets the fallback.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(AcademicYear))

            If tooltip = "" Then
                tooltip = "Enter AcademicYear"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Integer academic year number. The design-mode sample is 1. With no model the getter's
    ''' Nothing converts to the Integer default, 0, so callers cannot tell a missing model from a
    ''' stored 0.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo() As Integer
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return 1
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYearNo
            End If

            Return Nothing
        End Get

        Set(ByVal value As Integer)

            ' An Integer cannot be Nothing, so unlike the string setters only the missing-model
            ' case is guarded here.
            If ItemModel Is Nothing Then
                Return
            End If

            ' The old number is kept so PropertyModified can report it. For example, changing 2 to
            ' 3 reports 2 as the start value even though the model already holds 3 by then.
            Dim startValue As Integer = ItemModel.AcademicYearNo
            Dim changed As Boolean = ChangePropertyValue(ItemModel.AcademicYearNo, value, NameOf(AcademicYearNo))

            If changed = True Then
                RaisePropertyChanged(NameOf(AcademicYearNo))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of Integer)(NameOf(AcademicYearNo), startValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same hook-then-language lookup as every label here, keyed by "AcademicYearNo", with
    ''' "Academic Year No" passed along to the language lookup.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(AcademicYearNo), lblDsc) = False Then
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(AcademicYearNo), "Academic Year No")
            End If

            Return lblDsc
        End Get
    End Property
    ''' <summary>
    ''' Same layered visibility as the other fields. Here the coded branch shows the field in data
    ''' entry and hides it in read-only mode when it holds no number.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(AcademicYearNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Comparing an Integer with Nothing is a comparison with 0. In
                            ' read-only mode a year number of 0 hides the field, while 1 or any
                            ' other value falls through to Return True. Any view mode not listed
                            ' is also shown.
                            If AcademicYearNo = Nothing Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    ''' <summary>
    ''' Tooltip lookup keyed by the property's own name, with an English "Enter AcademicYearNo"
    ''' prompt when the hook gives nothing back.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(AcademicYearNo))

            If tooltip = "" Then
                tooltip = "Enter AcademicYearNo"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Activity description text, declared in the attribute with MaxLength 100. With no model the
    ''' getter returns Nothing rather than an empty string, although the visibility check treats the
    ''' two alike.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(ActivityDsc Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityDsc
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' A Nothing value is ignored, just like a missing model. A binding can therefore clear
            ' this text only by assigning an empty string; Nothing leaves the old description in
            ' place with no notification.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.ActivityDsc
            ' For strings, the change check decides whether PropertyChanged fires. Re-typing the
            ' same description raises nothing, but the modified flags below are still set.
            Dim changed As Boolean = ChangePropertyValue(ItemModel.ActivityDsc, value, NameOf(ActivityDsc))

            If changed = True Then
                RaisePropertyChanged(NameOf(ActivityDsc))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(ActivityDsc), startValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityDsc_Label As String
        Get

            Dim lblDsc As String = ""

            ' When the hook declines, the language lookup is keyed by "ActivityDsc" with
            ' "Activity" passed along, so the default caption drops the Dsc suffix.
            If UserGetLabelDsc(NameOf(ActivityDsc), lblDsc) = False Then
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(ActivityDsc), "Activity")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ActivityDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Read-only mode hides the field when the text is empty. Because VB's
                            ' = treats Nothing as "", a model that never received a description is
                            ' hidden too. Data entry always shows it so it can be filled in.
                            If ActivityDsc = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get

            Dim tooltip As String

            ' Keyed by the property's own name, so a user-defined tooltip for this field applies
            ' to ActivityDsc alone.
            tooltip = UserDefinedToolTip(NameOf(ActivityDsc))

            If tooltip = "" Then
                tooltip = "Enter ActivityDsc"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Description of the activity rate, declared with MaxLength 500. It follows the same read path
    ''' as the other strings: design sample first, then the model value, then Nothing.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public Property ActivityRateDsc() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityRateDsc
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' A Nothing value and a missing model both end the setter before any state changes, so
            ' neither produces a notification or a modified flag.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.ActivityRateDsc
            Dim changed As Boolean = ChangePropertyValue(ItemModel.ActivityRateDsc, value, NameOf(ActivityRateDsc))

            If changed = True Then
                ' ActivityRateDsc_Visible is re-announced along with the value. In read-only mode
                ' its result flips between hidden and shown as this text becomes empty or
                ' non-empty, and without the extra event a bound control would keep its old
                ' visibility.
                RaisePropertyChanged(NameOf(ActivityRateDsc))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(ActivityRateDsc_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(ActivityRateDsc), startValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRateDsc_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(ActivityRateDsc), lblDsc) = False Then
                ' The default caption passed to the language lookup is "Activity Rate". A hook
                ' that returns True overrides it completely.
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(ActivityRateDsc), "Activity Rate")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property ActivityRateDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ActivityRateDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' An empty rate description, or Nothing, hides the field only in
                            ' read-only mode. This is why the setter also raises the visibility
                            ' property.
                            If ActivityRateDsc = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property ActivityRateDsc_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(ActivityRateDsc))

            If tooltip = "" Then
                tooltip = "Enter ActivityRateDsc"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Application reference text, declared with MaxLength 20. It is read and written through the
    ''' model like the other strings.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(ApplicationRef Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationRef
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' A Nothing reference is ignored rather than stored, so the model's existing reference
            ' survives a null from a binding. To blank it, assign "".
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.ApplicationRef
            Dim changed As Boolean = ChangePropertyValue(ItemModel.ApplicationRef, value, NameOf(ApplicationRef))

            If changed = True Then
                RaisePropertyChanged(NameOf(ApplicationRef))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(ApplicationRef), startValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicationRef_Label As String
        Get

            Dim lblDsc As String = ""

            ' Label lookup keyed by "ApplicationRef", with "Application Ref" passed as the coded
            ' caption for the language lookup.
            If UserGetLabelDsc(NameOf(ApplicationRef), lblDsc) = False Then
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(ApplicationRef), "Application Ref")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ApplicationRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' An empty reference hides the field in read-only mode. As everywhere
                            ' here, any other view mode reaches Return True.
                            If ApplicationRef = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property ApplicationRef_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(ApplicationRef))

            If tooltip = "" Then
                tooltip = "Enter ApplicationRef"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' First bursary description, declared with MaxLength 50 against the same table as Bursary2Dsc.
    ''' The two properties are independent model fields.
    ''' </summary>
    <VSEditor("tblBursary", "Bursary1Dsc", MaxLength:=50)>
    Public Property Bursary1Dsc() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                ' The design-mode sample text is identical for both bursary fields, so a designer
                ' preview cannot tell them apart.
                Return "(BursaryDsc Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Dsc
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' As with the other text fields, Nothing is rejected before the old value is even
            ' captured, so no modified flag is raised.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.Bursary1Dsc
            Dim changed As Boolean = ChangePropertyValue(ItemModel.Bursary1Dsc, value, NameOf(Bursary1Dsc))

            If changed = True Then
                ' The visibility companion is raised with the value because read-only visibility
                ' depends on whether the text is empty.
                RaisePropertyChanged(NameOf(Bursary1Dsc))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(Bursary1Dsc_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(Bursary1Dsc), startValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1Dsc_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(Bursary1Dsc), lblDsc) = False Then
                ' Both bursary labels pass the same "Bursary " text, trailing space included. They
                ' therefore look alike unless the hook or the language lookup tells the keys
                ' Bursary1Dsc and Bursary2Dsc apart.
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(Bursary1Dsc), "Bursary ")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property Bursary1Dsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Bursary1Dsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' An empty first bursary hides only this field in read-only mode;
                            ' Bursary2Dsc_Visible is judged on its own value.
                            If Bursary1Dsc = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Bursary1Dsc_ToolTip As String
        Get

            Dim tooltip As String

            ' The tooltip is looked up under the shared key "BursaryDsc", not "Bursary1Dsc". One
            ' user-defined tooltip therefore serves both bursary fields, and changing it changes
            ' both.
            tooltip = UserDefinedToolTip("BursaryDsc")

            If tooltip = "" Then
                tooltip = "Enter BursaryDsc"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Second bursary description, same shape and limit as Bursary1Dsc but backed by the model's
    ''' Bursary2Dsc field.
    ''' </summary>
    <VSEditor("tblBursary", "Bursary2Dsc", MaxLength:=50)>
    Public Property Bursary2Dsc() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(BursaryDsc Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.Bursary2Dsc
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Rejects Nothing and a missing model before any state changes; the same rule applies
            ' to Bursary1Dsc.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.Bursary2Dsc
            Dim changed As Boolean = ChangePropertyValue(ItemModel.Bursary2Dsc, value, NameOf(Bursary2Dsc))

            If changed = True Then
                ' Raises Bursary2Dsc_Visible together with the value, keeping read-only visibility
                ' in step with an emptied or newly filled bursary.
                RaisePropertyChanged(NameOf(Bursary2Dsc))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(Bursary2Dsc_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(Bursary2Dsc), startValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2Dsc_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(Bursary2Dsc), lblDsc) = False Then
                ' Same default caption as Bursary1Dsc. Distinct captions have to come from the
                ' label hook or the language lookup under the key "Bursary2Dsc".
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(Bursary2Dsc), "Bursary ")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property Bursary2Dsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Bursary2Dsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Hidden in read-only mode when empty. Data entry shows it regardless,
                            ' so a second bursary can still be added.
                            If Bursary2Dsc = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Bursary2Dsc_ToolTip As String
        Get

            Dim tooltip As String

            ' The shared "BursaryDsc" key means this tooltip always matches Bursary1Dsc's unless
            ' UserDefinedToolTip itself distinguishes callers.
            tooltip = UserDefinedToolTip("BursaryDsc")

            If tooltip = "" Then
                tooltip = "Enter BursaryDsc"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Debtor's first name, declared against table "tblContact" with MaxLength 30. It is a separate
    ''' model field from TeacherFirstName, although the two share a tooltip key.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName() As String
        Get

#Disable Warning CS0436

            ' The design sample "(FirstName Value)" is also used by TeacherFirstName, so previews
            ' show the same placeholder for both names.
            If IsDesignMode Then
                Return "(FirstName Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorFirstName
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Nothing is dropped. To clear the debtor's first name, assign an empty string, which
            ' passes the guard and reaches ChangePropertyValue.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.DebtorFirstName
            Dim changed As Boolean = ChangePropertyValue(ItemModel.DebtorFirstName, value, NameOf(DebtorFirstName))

            If changed = True Then
                RaisePropertyChanged(NameOf(DebtorFirstName))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(DebtorFirstName), startValue, True)
        End Set
    End Property

    Public ReadOnly Property DebtorFirstName_Label As String
        Get

            Dim lblDsc As String = ""

            ' The label is keyed by the full property name, so debtor and teacher first-name
            ' labels can differ even though their tooltips cannot.
            If UserGetLabelDsc(NameOf(DebtorFirstName), lblDsc) = False Then
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(DebtorFirstName), "Debtor First Name")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(DebtorFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Read-only mode hides an empty or Nothing first name. Nothing else,
                            ' such as whitespace, counts as empty here.
                            If DebtorFirstName = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property DebtorFirstName_ToolTip As String
        Get

            Dim tooltip As String

            ' Looked up under the generic key "FirstName", which TeacherFirstName_ToolTip also
            ' uses. A tooltip customised for one therefore shows on both.
            tooltip = UserDefinedToolTip("FirstName")

            If tooltip = "" Then
                tooltip = "Enter FirstName"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Debtor's last name, declared with MaxLength 30. It mirrors DebtorFirstName in every step,
    ''' including the shared tooltip key.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(LastName Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorLastName
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Guard shared by every string setter here: either a Nothing value or no model ends
            ' the call with nothing changed.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.DebtorLastName
            Dim changed As Boolean = ChangePropertyValue(ItemModel.DebtorLastName, value, NameOf(DebtorLastName))

            If changed = True Then
                RaisePropertyChanged(NameOf(DebtorLastName))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(DebtorLastName), startValue, True)
        End Set
    End Property

    Public ReadOnly Property DebtorLastName_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(DebtorLastName), lblDsc) = False Then
                ' The caption passed to the language lookup is "Debtor Last Name", used only when
                ' UserGetLabelDsc returns False.
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(DebtorLastName), "Debtor Last Name")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(DebtorLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Hidden in read-only mode when blank. A single space is not "" and
                            ' would keep the field visible.
                            If DebtorLastName = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property DebtorLastName_ToolTip As String
        Get

            Dim tooltip As String

            ' The generic "LastName" key is shared with TeacherLastName_ToolTip, so both fields
            ' show the same custom tooltip.
            tooltip = UserDefinedToolTip("LastName")

            If tooltip = "" Then
                tooltip = "Enter LastName"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Integer duration. The design sample is 1. Without a model the getter's Nothing becomes 0,
    ''' which Duration_Visible then treats as no value.
    ''' </summary>
    <VSEditor("", "Duration")>
    Public Property Duration() As Integer
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return 1
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.Duration
            End If

            Return Nothing
        End Get

        Set(ByVal value As Integer)

            ' Only a missing model is guarded; 0 and negative integers pass straight to
            ' ChangePropertyValue with no range check in this setter.
            If ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As Integer = ItemModel.Duration
            Dim changed As Boolean = ChangePropertyValue(ItemModel.Duration, value, NameOf(Duration))

            If changed = True Then
                RaisePropertyChanged(NameOf(Duration))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of Integer)(NameOf(Duration), startValue, True)
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get

            Dim lblDsc As String = ""

            ' Label keyed by "Duration", and the passed caption is the same word.
            If UserGetLabelDsc(NameOf(Duration), lblDsc) = False Then
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(Duration), "Duration")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property Duration_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Duration))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Comparing the Integer with Nothing compares it with 0. A duration of
                            ' 0 hides the field in read-only mode, while 1 or more, or any
                            ' negative value, keeps it visible.
                            If Duration = Nothing Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Duration_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(Duration))

            If tooltip = "" Then
                tooltip = "Enter Duration"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Display text for Fee. A formatting hook is tried first; otherwise "{0:c}" renders currency
    ''' in the current culture. For example, 1234.5 shows as 1,234.50 with that culture's currency
    ''' symbol under an English culture. Nothing is cached, which is why the Fee setter re-raises
    ''' this property.
    ''' </summary>
    Public ReadOnly Property Fee_Formatted As String
        Get

            Dim formatValue As String = ""

            ' UserGetFormattedValue fills formatValue through its second argument and returns True
            ' when it has taken over the formatting. Only a False result leads to the currency
            ' format below.
            If UserGetFormattedValue(NameOf(Fee), formatValue) = False Then
                formatValue = String.Format("{0:c}", Fee)
            End If

            Return formatValue
        End Get
    End Property

    ''' <summary>
    ''' Decimal fee. The design sample is 1. With no model the getter's Nothing becomes 0D, so the
    ''' currency text would then read as zero.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Fee")>
    Public Property Fee() As Decimal
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return 1D
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.Fee
            End If

            Return Nothing
        End Get

        Set(ByVal value As Decimal)

            ' No range or sign check is made here. A negative fee is stored as given once the
            ' model exists.
            If ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As Decimal = ItemModel.Fee
            Dim changed As Boolean = ChangePropertyValue(ItemModel.Fee, value, NameOf(Fee))

            If changed = True Then
                ' Fee_Formatted derives its text from this value, so it is announced alongside Fee
                ' whenever ChangePropertyValue reports a change.
                RaisePropertyChanged(NameOf(Fee))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(Fee_Formatted))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of Decimal)(NameOf(Fee), startValue, True)
        End Set
    End Property

    Public ReadOnly Property Fee_Label As String
        Get

            Dim lblDsc As String = ""

            ' Label keyed by "Fee". The passed caption is identical, so only a hook or a
            ' translation changes it.
            If UserGetLabelDsc(NameOf(Fee), lblDsc) = False Then
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(Fee), "Fee")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property Fee_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Fee))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' A Decimal compared with Nothing is compared with 0, so a fee of
                            ' exactly 0 hides the field in read-only mode while 0.01 shows it.
                            If Fee = Nothing Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Fee_ToolTip As String
        Get

            Dim tooltip As String

            ' Tooltip keyed by "Fee", falling back to "Enter Fee". It applies to the raw value
            ' rather than to Fee_Formatted.
            tooltip = UserDefinedToolTip(NameOf(Fee))

            If tooltip = "" Then
                tooltip = "Enter Fee"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid of a hire. This is a nullable Guid?, so unlike AcademicYear it can hold no
    ''' value, and HireID_IsChecked and HireID_Visible both test that state.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireID")>
    Public Property HireID() As Guid?
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                ' The HasValue test gives the same result as returning ItemModel.HireID directly.
                ' Either way an empty model value comes back as Nothing.
                If ItemModel.HireID.HasValue Then
                    Return ItemModel.HireID
                End If

                Return Nothing
            End If

            Return Nothing
        End Get

        Set(ByVal value As Guid?)

            If ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As Guid? = ItemModel.HireID
            ' Nothing is accepted here, unlike in the string setters, so unticking
            ' HireID_IsChecked can clear the hire through this setter.
            Dim changed As Boolean = ChangePropertyValue(ItemModel.HireID, value, NameOf(HireID))

            If changed = True Then
                ' HireID_Visible is raised with the value, since gaining or losing a hire flips
                ' read-only visibility.
                RaisePropertyChanged(NameOf(HireID))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(HireID_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of Guid?)(NameOf(HireID), startValue, True)
        End Set
    End Property

    Public ReadOnly Property HireID_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(HireID), lblDsc) = False Then
                ' Label keyed by "HireID", with "Hire ID" passed as the coded caption.
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(HireID), "Hire ID")
            End If

            Return lblDsc
        End Get
    End Property
    ''' <summary>
    ''' Checkbox companion for HireID. The getter is simply whether HireID holds a value, so it
    ''' follows HireID and keeps no state of its own.
    ''' </summary>
    Public Property HireID_IsChecked() As Boolean
        Get
            Return HireID.HasValue
        End Get
        Set(ByVal value As Boolean)

            Dim startValue As Boolean

            startValue = HireID.HasValue

            ' Unticking routes through the HireID setter, so the clear runs the full path: model
            ' and collection flagged modified, and PropertyChanged raised if a hire was removed.
            If value = False Then
                HireID = Nothing
            Else
                ' Ticking keeps the chosen hire; only an empty box stays empty.
                If Not HireID.HasValue Then HireID = Nothing
            End If

            ' Both events fire on every assignment, even when the tick state did not change.
            ' PropertyModified then reports the previous HasValue under the checkbox's own name.
            RaisePropertyChanged(NameOf(HireID_IsChecked))
            RaisePropertyChanged(NameOf(HireID_Visible))

            PropertyModified(Of Boolean)(NameOf(HireID_IsChecked), startValue, True)
        End Set
    End Property
    Public ReadOnly Property HireID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(HireID))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Is Nothing on a Guid? tests for no value, so a row without a hire
                            ' hides the field in read-only mode.
                            If HireID Is Nothing Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property HireID_ToolTip As String
        Get

            Dim tooltip As String

            ' Keyed by "HireID". The same text is shown whether or not a hire is present.
            tooltip = UserDefinedToolTip(NameOf(HireID))

            If tooltip = "" Then
                tooltip = "Enter HireID"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Free-text offer details, declared with the largest MaxLength in this class, 1000.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "OfferDetails", MaxLength:=1000)>
    Public Property OfferDetails() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(OfferDetails Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.OfferDetails
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' A Nothing value from a binding leaves the existing offer text untouched; assigning
            ' "" is the way to empty it.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.OfferDetails
            Dim changed As Boolean = ChangePropertyValue(ItemModel.OfferDetails, value, NameOf(OfferDetails))

            If changed = True Then
                RaisePropertyChanged(NameOf(OfferDetails))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(OfferDetails), startValue, True)
        End Set
    End Property

    Public ReadOnly Property OfferDetails_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(OfferDetails), lblDsc) = False Then
                ' Caption passed to the language lookup is "Offer Details", used when the label
                ' hook returns False.
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(OfferDetails), "Offer Details")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property OfferDetails_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(OfferDetails))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Empty offer text hides the field in read-only mode, while data entry
                            ' keeps it available for typing.
                            If OfferDetails = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property OfferDetails_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(OfferDetails))

            If tooltip = "" Then
                tooltip = "Enter OfferDetails"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Pupil's first name, declared with MaxLength 30. The tooltip is keyed by this property's own
    ''' name, unlike the debtor and teacher names.
    ''' </summary>
    <VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(PupilFirstName Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilFirstName
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Drops Nothing and a missing model without any notification, matching every other
            ' string property here.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.PupilFirstName
            Dim changed As Boolean = ChangePropertyValue(ItemModel.PupilFirstName, value, NameOf(PupilFirstName))

            If changed = True Then
                RaisePropertyChanged(NameOf(PupilFirstName))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(PupilFirstName), startValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(PupilFirstName), lblDsc) = False Then
                ' The caption passed along is "Pupil First Name"; the hook can replace it
                ' completely.
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(PupilFirstName), "Pupil First Name")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' A blank first name hides the field in read-only mode only. In data
                            ' entry it is always shown.
                            If PupilFirstName = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(PupilFirstName))

            If tooltip = "" Then
                tooltip = "Enter PupilFirstName"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Optional Guid of the pupil. Nullable like HireID, it drives PupilID_IsChecked and read-only
    ''' visibility through HasValue and Is Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilID")>
    Public Property PupilID() As Guid?
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                ' Returns the model's value when present and Nothing otherwise, which is the same
                ' as passing the nullable value straight through.
                If ItemModel.PupilID.HasValue Then
                    Return ItemModel.PupilID
                End If

                Return Nothing
            End If

            Return Nothing
        End Get

        Set(ByVal value As Guid?)

            If ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As Guid? = ItemModel.PupilID
            ' A Nothing value is forwarded to ChangePropertyValue, which is how PupilID_IsChecked
            ' clears the selected pupil.
            Dim changed As Boolean = ChangePropertyValue(ItemModel.PupilID, value, NameOf(PupilID))

            If changed = True Then
                ' PupilID_Visible is raised with the value because in read-only mode it depends on
                ' whether a pupil is set.
                RaisePropertyChanged(NameOf(PupilID))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(PupilID_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of Guid?)(NameOf(PupilID), startValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(PupilID), lblDsc) = False Then
                ' Label keyed by "PupilID", with "Pupil ID" passed as the coded caption.
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(PupilID), "Pupil ID")
            End If

            Return lblDsc
        End Get
    End Property
    ''' <summary>
    ''' Checkbox state derived from PupilID.HasValue; it holds no separate flag, so it always
    ''' matches the stored pupil.
    ''' </summary>
    Public Property PupilID_IsChecked() As Boolean
        Get
            Return PupilID.HasValue
        End Get
        Set(ByVal value As Boolean)

            Dim startValue As Boolean

            startValue = PupilID.HasValue

            ' Clearing goes through the PupilID setter, so the model, the attached collection and
            ' this view model are all flagged modified.
            If value = False Then
                PupilID = Nothing
            Else
                ' Ticking keeps the chosen pupil; only an empty box stays empty.
                If Not PupilID.HasValue Then PupilID = Nothing
            End If

            ' Raised unconditionally after every assignment. PropertyModified then reports the
            ' tick state from before the change, taken from HasValue.
            RaisePropertyChanged(NameOf(PupilID_IsChecked))
            RaisePropertyChanged(NameOf(PupilID_Visible))

            PropertyModified(Of Boolean)(NameOf(PupilID_IsChecked), startValue, True)
        End Set
    End Property
    Public ReadOnly Property PupilID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' With no pupil, read-only mode hides the field.
                            If PupilID Is Nothing Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property PupilID_ToolTip As String
        Get

            Dim tooltip As String

            ' Tooltip keyed by "PupilID", with "Enter PupilID" as the fallback prompt.
            tooltip = UserDefinedToolTip(NameOf(PupilID))

            If tooltip = "" Then
                tooltip = "Enter PupilID"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Pupil's last name, declared with MaxLength 30, following exactly the same read and write
    ''' path as PupilFirstName.
    ''' </summary>
    <VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(PupilLastName Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilLastName
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Neither a Nothing name nor a missing model changes anything. Only a non-Nothing
            ' string reaches the model.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.PupilLastName
            Dim changed As Boolean = ChangePropertyValue(ItemModel.PupilLastName, value, NameOf(PupilLastName))

            If changed = True Then
                RaisePropertyChanged(NameOf(PupilLastName))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(PupilLastName), startValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(PupilLastName), lblDsc) = False Then
                ' The caption passed along is "Pupil Last Name".
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(PupilLastName), "Pupil Last Name")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Hidden in read-only mode when empty or Nothing, per VB string
                            ' equality with "".
                            If PupilLastName = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property PupilLastName_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(PupilLastName))

            If tooltip = "" Then
                tooltip = "Enter PupilLastName"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Remission description, declared with MaxLength 50. The setter also refreshes
    ''' RemissionDsc_Visible because read-only visibility depends on this text.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public Property RemissionDsc() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(RemissionDsc Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.RemissionDsc
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Rejects Nothing before any side effects, so the remission text can be blanked only
            ' by assigning an empty string.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.RemissionDsc
            Dim changed As Boolean = ChangePropertyValue(ItemModel.RemissionDsc, value, NameOf(RemissionDsc))

            If changed = True Then
                ' The value and its visibility companion are announced together, and only when
                ' ChangePropertyValue reports a real change.
                RaisePropertyChanged(NameOf(RemissionDsc))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(RemissionDsc_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(RemissionDsc), startValue, True)
        End Set
    End Property

    Public ReadOnly Property RemissionDsc_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(RemissionDsc), lblDsc) = False Then
                ' When the hook declines, "Remission" is passed as the caption for the key
                ' "RemissionDsc".
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(RemissionDsc), "Remission")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property RemissionDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(RemissionDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' An empty remission hides the field in read-only mode.
                            If RemissionDsc = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property RemissionDsc_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(RemissionDsc))

            If tooltip = "" Then
                tooltip = "Enter RemissionDsc"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Resource group description, declared with MaxLength 100.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceGroupDsc
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Same guard as the other text setters: a Nothing value or a missing model ends the
            ' call with nothing flagged.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.ResourceGroupDsc
            Dim changed As Boolean = ChangePropertyValue(ItemModel.ResourceGroupDsc, value, NameOf(ResourceGroupDsc))

            If changed = True Then
                ' ResourceGroupDsc_Visible is raised along with the value so read-only visibility
                ' tracks an emptied or filled group.
                RaisePropertyChanged(NameOf(ResourceGroupDsc))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(ResourceGroupDsc_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(ResourceGroupDsc), startValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(ResourceGroupDsc), lblDsc) = False Then
                ' The caption passed for the key "ResourceGroupDsc" is "Resource Group".
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(ResourceGroupDsc), "Resource Group")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ResourceGroupDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' A blank resource group is hidden in read-only mode.
                            If ResourceGroupDsc = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(ResourceGroupDsc))

            If tooltip = "" Then
                tooltip = "Enter ResourceGroupDsc"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Display text for StartDate. It returns "" when there is no date, and also when a formatting
    ''' hook returns True without filling formatValue. Otherwise it renders a two-digit day, an
    ''' abbreviated month and a two-digit year.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get

            Dim formatValue As String = ""

            If UserGetFormattedValue(NameOf(StartDate), formatValue) = False Then
                ' The date is formatted only when one is present, so a missing StartDate leaves
                ' the initial empty string in place.
                If StartDate.HasValue Then
                    ' CurrentUICulture is passed explicitly, so the month abbreviation follows the
                    ' user-interface language. Fee_Formatted, by contrast, relies on
                    ' String.Format's default culture.
                    formatValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
                End If
            End If

            Return formatValue
        End Get
    End Property

    ''' <summary>
    ''' Optional start date held as Date?. StartDate_Formatted, StartDate_IsChecked and
    ''' StartDate_Visible are all derived from it.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public Property StartDate() As Date?
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                ' CDate parses the sample text using the current culture's rules, and the result
                ' is used only while IsDesignMode is true.
                Return CDate("01-Jan-2000")
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                If ItemModel.StartDate.HasValue Then
                    Return ItemModel.StartDate
                End If

                Return Nothing
            End If

            Return Nothing
        End Get

        Set(ByVal value As Date?)

            ' Only a missing model is guarded. Nothing passes through, which is how unticking
            ' StartDate_IsChecked removes the date.
            If ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As Date? = ItemModel.StartDate
            Dim changed As Boolean = ChangePropertyValue(ItemModel.StartDate, value, NameOf(StartDate))

            If changed = True Then
                ' Three properties derive from this value, so the formatted text and the
                ' visibility flag are announced together with StartDate.
                RaisePropertyChanged(NameOf(StartDate))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(StartDate_Formatted))
                RaisePropertyChanged(NameOf(StartDate_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of Date?)(NameOf(StartDate), startValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(StartDate), lblDsc) = False Then
                ' Label keyed by "StartDate", with "Start Date" passed as the coded caption.
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(StartDate), "Start Date")
            End If

            Return lblDsc
        End Get
    End Property
    ''' <summary>
    ''' Checkbox companion. The getter reports whether a start date exists, and the setter either
    ''' clears the date or stamps one.
    ''' </summary>
    Public Property StartDate_IsChecked() As Boolean
        Get
            Return StartDate.HasValue
        End Get
        Set(ByVal value As Boolean)

            Dim startValue As Boolean

            startValue = StartDate.HasValue

            ' Unticking assigns Nothing through the StartDate setter, which also re-raises
            ' StartDate_Formatted so the displayed text empties.
            If value = False Then
                StartDate = Nothing
            Else
                ' Ticking always writes today's date, with the time cut off by Now.Date, and
                ' replaces any date already set. Re-ticking an already ticked box therefore moves
                ' the date to today.
                StartDate = Now.Date
            End If

            ' Raised on every assignment, whether or not the tick state changed. PropertyModified
            ' then receives the HasValue captured before the change.
            RaisePropertyChanged(NameOf(StartDate_IsChecked))
            RaisePropertyChanged(NameOf(StartDate_Visible))

            PropertyModified(Of Boolean)(NameOf(StartDate_IsChecked), startValue, True)
        End Set
    End Property
    Public ReadOnly Property StartDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' No start date hides the field in read-only mode.
                            If StartDate Is Nothing Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property StartDate_ToolTip As String
        Get

            Dim tooltip As String

            ' Tooltip keyed by "StartDate". It is shown for the raw date rather than for the
            ' formatted text.
            tooltip = UserDefinedToolTip(NameOf(StartDate))

            If tooltip = "" Then
                tooltip = "Enter StartDate"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Status text, declared with MaxLength 1. Its values carry no meaning within this class.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
    Public Property Status() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(Status Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.Status
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Nothing is rejected and an empty string is accepted, so "" is the only way to blank
            ' the status here.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.Status
            Dim changed As Boolean = ChangePropertyValue(ItemModel.Status, value, NameOf(Status))

            If changed = True Then
                RaisePropertyChanged(NameOf(Status))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(Status), startValue, True)
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(Status), lblDsc) = False Then
                ' Label keyed by "Status", and the passed caption is the same word.
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(Status), "Status")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property Status_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' An empty status hides the field in read-only mode.
                            If Status = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property Status_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(Status))

            If tooltip = "" Then
                tooltip = "Enter Status"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Subject description, declared with MaxLength 30.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public Property SubjectDsc() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(SubjectDsc Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.SubjectDsc
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Drops Nothing and a missing model before any change or notification.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.SubjectDsc
            Dim changed As Boolean = ChangePropertyValue(ItemModel.SubjectDsc, value, NameOf(SubjectDsc))

            If changed = True Then
                ' Raises SubjectDsc_Visible along with the value, since read-only visibility flips
                ' when the subject becomes empty.
                RaisePropertyChanged(NameOf(SubjectDsc))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(SubjectDsc_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(SubjectDsc), startValue, True)
        End Set
    End Property

    Public ReadOnly Property SubjectDsc_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(SubjectDsc), lblDsc) = False Then
                ' The caption passed for "SubjectDsc" is "Subject".
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(SubjectDsc), "Subject")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(SubjectDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' A blank subject is hidden in read-only mode.
                            If SubjectDsc = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property SubjectDsc_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(SubjectDsc))

            If tooltip = "" Then
                tooltip = "Enter SubjectDsc"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Short subsidy description, declared with MaxLength 50. SubsidyFullDsc holds the longer text
    ''' separately.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public Property SubsidyDsc() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(SubsidyDsc Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.SubsidyDsc
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Nothing is ignored rather than stored, so the model keeps its previous subsidy text.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.SubsidyDsc
            Dim changed As Boolean = ChangePropertyValue(ItemModel.SubsidyDsc, value, NameOf(SubsidyDsc))

            If changed = True Then
                ' The visibility companion is re-raised with the value so read-only display
                ' follows the text.
                RaisePropertyChanged(NameOf(SubsidyDsc))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(SubsidyDsc_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(SubsidyDsc), startValue, True)
        End Set
    End Property

    Public ReadOnly Property SubsidyDsc_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(SubsidyDsc), lblDsc) = False Then
                ' The caption passed for "SubsidyDsc" is "Subsidy".
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(SubsidyDsc), "Subsidy")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property SubsidyDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(SubsidyDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' An empty short subsidy hides this field in read-only mode,
                            ' independently of SubsidyFullDsc.
                            If SubsidyDsc = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property SubsidyDsc_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(SubsidyDsc))

            If tooltip = "" Then
                tooltip = "Enter SubsidyDsc"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Long subsidy description, declared with MaxLength 500, kept apart from the short SubsidyDsc.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public Property SubsidyFullDsc() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(SubsidyFullDsc Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.SubsidyFullDsc
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Same guard as SubsidyDsc: Nothing and a missing model leave everything unchanged.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.SubsidyFullDsc
            Dim changed As Boolean = ChangePropertyValue(ItemModel.SubsidyFullDsc, value, NameOf(SubsidyFullDsc))

            If changed = True Then
                ' SubsidyFullDsc_Visible is raised alongside the value so an emptied description
                ' is hidden in read-only views.
                RaisePropertyChanged(NameOf(SubsidyFullDsc))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(SubsidyFullDsc_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(SubsidyFullDsc), startValue, True)
        End Set
    End Property

    Public ReadOnly Property SubsidyFullDsc_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(SubsidyFullDsc), lblDsc) = False Then
                ' The caption passed for "SubsidyFullDsc" is "Subsidy Full".
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(SubsidyFullDsc), "Subsidy Full")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property SubsidyFullDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(SubsidyFullDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Hidden in read-only mode when the long description is empty.
                            If SubsidyFullDsc = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property SubsidyFullDsc_ToolTip As String
        Get

            Dim tooltip As String

            tooltip = UserDefinedToolTip(NameOf(SubsidyFullDsc))

            If tooltip = "" Then
                tooltip = "Enter SubsidyFullDsc"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Teacher's first name, declared against "tblContact" with MaxLength 30. It shares its design
    ''' sample and its tooltip key with DebtorFirstName.
    ''' </summary>
    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(FirstName Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherFirstName
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Nothing is dropped, so assign "" to clear the teacher's first name.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.TeacherFirstName
            Dim changed As Boolean = ChangePropertyValue(ItemModel.TeacherFirstName, value, NameOf(TeacherFirstName))

            If changed = True Then
                ' Unlike the debtor name setters, this one also re-raises its visibility property,
                ' so read-only visibility follows the new value.
                RaisePropertyChanged(NameOf(TeacherFirstName))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(TeacherFirstName_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(TeacherFirstName), startValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherFirstName_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(TeacherFirstName), lblDsc) = False Then
                ' The label key is the full property name and the caption passed is "Teacher First
                ' Name", so it stays distinct from the debtor label.
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(TeacherFirstName), "Teacher First Name")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(TeacherFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' An empty teacher first name hides the field in read-only mode.
                            If TeacherFirstName = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get

            Dim tooltip As String

            ' Uses the shared "FirstName" key. Customising the tooltip for teachers also
            ' customises it for debtors.
            tooltip = UserDefinedToolTip("FirstName")

            If tooltip = "" Then
                tooltip = "Enter FirstName"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Teacher's last name, declared with MaxLength 30, paired with DebtorLastName through the
    ''' shared design sample and tooltip key.
    ''' </summary>
    <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
    Public Property TeacherLastName() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(LastName Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherLastName
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' A Nothing value or a missing model ends the setter silently.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.TeacherLastName
            Dim changed As Boolean = ChangePropertyValue(ItemModel.TeacherLastName, value, NameOf(TeacherLastName))

            If changed = True Then
                ' Raises TeacherLastName_Visible together with the value when the name actually
                ' changes.
                RaisePropertyChanged(NameOf(TeacherLastName))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
                RaisePropertyChanged(NameOf(TeacherLastName_Visible))
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(TeacherLastName), startValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherLastName_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(TeacherLastName), lblDsc) = False Then
                ' The caption passed is "Teacher Last Name", keyed by the full property name.
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(TeacherLastName), "Teacher Last Name")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(TeacherLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' Hidden in read-only mode when blank.
                            If TeacherLastName = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property TeacherLastName_ToolTip As String
        Get

            Dim tooltip As String

            ' The shared "LastName" key means this tooltip always matches DebtorLastName_ToolTip
            ' unless the hook distinguishes the two.
            tooltip = UserDefinedToolTip("LastName")

            If tooltip = "" Then
                tooltip = "Enter LastName"
            End If

            Return tooltip
        End Get
    End Property

    ''' <summary>
    ''' Venue name, declared against "tblContact" with MaxLength 100. Its design sample and tooltip
    ''' key use the word ContactName rather than VenueName.
    ''' </summary>
    <VSEditor("tblContact", "VenueName", MaxLength:=100)>
    Public Property VenueName() As String
        Get

#Disable Warning CS0436

            If IsDesignMode Then
                Return "(ContactName Value)"
            End If

#Enable Warning CS0436

            If ItemModel IsNot Nothing Then
                Return ItemModel.VenueName
            End If

            Return Nothing
        End Get

        Set(ByVal value As String)

            ' Nothing and a missing model are ignored, as in every other string setter in this
            ' class.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim startValue As String = ItemModel.VenueName
            Dim changed As Boolean = ChangePropertyValue(ItemModel.VenueName, value, NameOf(VenueName))

            If changed = True Then
                RaisePropertyChanged(NameOf(VenueName))
                '     call raisepropertychanged for all directly affected controls
                '     notify the parent of any state changes to the containerviewmodelbase
            End If

            '   mark the Itemmodel IsModified flag as true.
            ItemModel.MarkAsModified()

            '   if attached to the collection then set the Modified property of the collection model.
            If Attached Then
                ParentCollection.Modified = True
            End If

            '   set the ViewModel Changed Property to true;
            Modified = True

            '   call property modified to notifiy parent of the value change.
            PropertyModified(Of String)(NameOf(VenueName), startValue, True)
        End Set
    End Property

    Public ReadOnly Property VenueName_Label As String
        Get

            Dim lblDsc As String = ""

            If UserGetLabelDsc(NameOf(VenueName), lblDsc) = False Then
                ' Label keyed by "VenueName" with caption "Venue Name". Only the tooltip uses the
                ' ContactName key.
                lblDsc = XperiosLanguage.GetLanguageString(NameOf(VenueName), "Venue Name")
            End If

            Return lblDsc
        End Get
    End Property
    Public ReadOnly Property VenueName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(VenueName))
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodedVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.DataEntryMode
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnlyMode
                            ' An empty venue name hides the field in read-only mode.
                            If VenueName = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    Public ReadOnly Property VenueName_ToolTip As String
        Get

            Dim tooltip As String

            ' Looked up under "ContactName", so a user-defined tooltip must be registered under
            ' that key, not under "VenueName".
            tooltip = UserDefinedToolTip("ContactName")

            If tooltip = "" Then
                tooltip = "Enter ContactName"
            End If

            Return tooltip
        End Get
    End Property

#End Region

    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        ' define this property if the viewmodel is used as a detail screen for another
        ' standard parent may be a listbase screen (grid) or could be another UpdateableBaseVm.
        Get
            ' Returns Nothing instead of failing when the row has no collection. Otherwise the
            ' answer comes from whichever view model the collection reports.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            ' Same null-safe delegation as ParentUpdateableViewModel, giving the container that
            ' owns the collection.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' The parent collection and the Attached flag are stored before InitialiseViewModel and
    ''' DefineMenuToolBar run, so both are in place for those calls. In design mode only ItemTypeDsc
    ''' and the two initialisation calls run.
    ''' </summary>
    Sub New(ByVal ParentCollection As TuitionApplicant_SelectPupilSummaryViewModelCollection, ByVal Attach As Boolean)
        If IsDesignMode = False Then
            ' The parameter shares the property's name, which is why the Add below goes through
            ' Me.ParentCollection, the property backed by the value just stored.
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach = True Then
                ' Only attached rows join VmList. A row built with Attach False is never added,
                ' and its setters also skip setting the collection's Modified flag.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ItemTypeDsc = "TuitionApplicant_SelectPupilSummarys"

        ' t4_01
        InitialiseViewModel()

        DefineMenuToolBar()
    End Sub

#End Region

#Disable Warning CS0436

    ''' <summary>
    ''' Builds a preview instance: a new attached row in a fresh, empty collection, with a blank
    ''' model assigned directly. While IsDesignMode is true the constructor skips attaching, so the
    ''' row is not added to that collection's VmList; otherwise it is.
    ''' </summary>
    Public Shared ReadOnly Property TuitionApplicant_SelectPupilSummaryViewModel_DesignMode As TuitionApplicant_SelectPupilSummaryViewModel
        Get
            Dim newVM As TuitionApplicant_SelectPupilSummaryViewModel
            newVM = New TuitionApplicant_SelectPupilSummaryViewModel(New TuitionApplicant_SelectPupilSummaryViewModelCollection, True)
            Dim newModel As TuitionApplicant_SelectPupilSummaryModel
            newModel = New TuitionApplicant_SelectPupilSummaryModel
            ' The model is assigned through ItemModelBase after construction, so the field getters
            ' find a model instead of falling back to Nothing. In design mode they return fixed
            ' samples first anyway.
            newVM.ItemModelBase = newModel
            Return newVM
        End Get
    End Property

#Enable Warning CS0436

End Class
