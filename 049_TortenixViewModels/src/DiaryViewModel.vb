' Exposes one diary record to the UI as bindable properties. Values come from the wrapped
' DiaryModel when one is set, and otherwise from the LKDiaryViewModel lookup row. Each field comes
' as a set: the value, a _Label resolved from user text and then shared text, a _Visible flag
' decided by UserCodeCheckVisibility and the current ViewMode, and a _ToolTip with a fixed
' fallback. The data-field setters write through to ItemModel, flag the model, this view model
' and, when attached, the ParentCollection as modified, then pass the prior value to the base
' PropertyModified. ActivityPlanYear is the one Nullable(Of Guid) field, with an _IsChecked switch
' that can clear it.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class DiaryViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Typed backing store for ParentCollection; the base class keeps its own untyped reference in
    ''' ParentListCollection.
    ''' </summary>
    Private m_ParentCollection As DiaryViewModelCollection


    Public Property ParentCollection() As DiaryViewModelCollection
        Get
            Return Me.m_ParentCollection
        End Get
        Set
            ' The notification and the base-class update only happen when ChangePropertyValue
            ' reports a change, so assigning the same collection again is a no-op.
            If Me.ChangePropertyValue(Of DiaryViewModelCollection)(Me.m_ParentCollection, Value, "") Then
                Me.RaisePropertyChanged("ParentCollection")
                ' Mirrors the collection into the base class so base-level list logic sees the
                ' same parent as the typed property.
                MyBase.ParentListCollection = Value
            End If
        End Set
    End Property

#Region "Models"

    ''' <summary>
    ''' The common view model of which this view model represents is the same one as that of the reference view listed item.
    ''' </summary>
    Public Overloads Property ItemModel As DiaryModel
        Get
            ' Typed view over the base class's ItemModelBase; this view model does not keep a
            ' separate model reference.
            Return MyBase.ItemModelBase
        End Get
        Set
            ' Assigning here replaces the model that every field getter and setter below reads
            ' from and writes to.
            MyBase.ItemModelBase = Value
        End Set
    End Property


#End Region

#Region "Properties"

#Region "Local Key LK Property ViewModels"

    ''' <summary>
    ''' The three lists hold lookup entries, and the singular fields below hold one entry each of
    ''' the same view-model types.
    ''' </summary>
    Private m_VenueRoomLK As List(Of LKVenueRoomViewModel)
    Private m_TaskResultLK As List(Of LKTaskResultViewModel)
    Private m_RegisterKeyLK As List(Of LKRegisterKeyViewModel)
    Private m_Owner_ContactLK As LKContactViewModel
    Private m_ActivityPlanYear_ActivityPlanYearLK As LKActivityPlanYearViewModel
    Private m_VenueRoom_VenueRoomLK As LKVenueRoomViewModel
    Private m_TaskResult_TaskResultLK As LKTaskResultViewModel
    Private m_RegisterKey_RegisterKeyLK As LKRegisterKeyViewModel

#End Region '#Region "Local Key LK Property ViewModels"

#Region "Custom Property ViewModels"
    ''' <summary>
    ''' Identifier strings kept alongside the diary fields; the properties in this file do not read
    ''' them.
    ''' </summary>
    Private m_OwningCalendarId As String
    Private m_OwningResourceId As String

#End Region '#Region "Custom Property ViewModels"


#End Region '#Region "Properties"

End Class

Partial Public Class DiaryViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Properties"


#Region "Local Key LK FK Refer Collections"


    <VSEditor("tblDiary", "DiaryID")>
    Public Property DiaryID As Guid
        Get
            ' In design mode a fixed value is returned before ItemModel is touched, so a designer
            ' can render the binding without a loaded model.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A loaded model takes priority; the lookup row is consulted only when ItemModel is
            ' Nothing, and its key here is "ID" rather than the property name.
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DiaryID
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Guid)("ID")
            End If
            ' Neither source is available, so Nothing yields the default value of Guid.
            Return Nothing
        End Get
        Set
            ' The setter requires ItemModel to be set; unlike the getter, it has no lookup-row
            ' fallback. The prior value is captured first so PropertyModified can receive it after
            ' the model has changed.
            Dim OldValue = Me.ItemModel.DiaryID

            ' PropertyChanged for this property is raised only when ChangePropertyValue reports
            ' that the value actually differs.
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.DiaryID, Value, "DiaryID") Then
                Me.RaisePropertyChanged("DiaryID")
            End If

            ' The steps from here on run whether or not the value changed, so any assignment marks
            ' the model and view model dirty.
            Me.ItemModel.MarkAsModified()
            ' ParentCollection is dereferenced only while Attached, which keeps a detached item
            ' from touching a collection it may not have.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            ' Last step, so base-class handlers see the model already updated and the old value
            ' for comparison.
            MyBase.PropertyModified("DiaryID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property DiaryID_Label As String
        Get
            Dim k = ""
            ' UserGetLabelDsc supplies a user-defined caption through k; when it reports none, the
            ' shared text table is asked for the "DiaryID" key with "Diary ID" as its default.
            If (Not Me.UserGetLabelDsc("DiaryID", k)) Then
                k = EnsembleViewModel.GetTextString("DiaryID", "Diary ID")
            End If
            Return k
        End Get
    End Property

    Public ReadOnly Property DiaryID_Visible As Boolean
        Get

            Dim v As Boolean


            ' False_def and True_def force the result; Custom defers to ViewMode. Any other return
            ' value leaves v at its default of False.
            Select Case Me.UserCodeCheckVisibility("DiaryID")


                Case TortenixCoreEnums.CheckVisibilityEnum.False_def
                    v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_def
                    v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    ' For DiaryID both branches yield True, so under Custom the ID shows in every
                    ' view mode.
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            v = True

                        Case Else
                            v = True
                    End Select

            End Select


            Return v
        End Get
    End Property

    Public ReadOnly Property DiaryID_ToolTip() As String
        Get
            Dim t = Me.UserDefinedToolTip("DiaryID")

            ' Comparing with "" in Visual Basic is also True for Nothing, so a missing user
            ' tooltip falls back the same way as an empty one.
            If t = "" Then
                t = "Enter DiaryID"
            End If

            Return t
        End Get
    End Property


    <VSEditor("tblDiary", "Owner")>
    Public Property Owner As Guid
        Get
            ' Fixed design-time value, returned before any model or lookup access.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Owner
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                ' Without a model, Owner is read from the lookup row under the same key name.
                Return Me.LKDiaryViewModel.GetValue(Of Guid)("Owner")
            End If
            Return Nothing
        End Get
        Set
            ' Same write-through sequence as DiaryID: capture the old value, change, mark dirty,
            ' then notify the base class. This also needs ItemModel to be non-Nothing.
            Dim OldValue = Me.ItemModel.Owner

            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.Owner, Value, "Owner") Then
                Me.RaisePropertyChanged("Owner")
            End If

            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            MyBase.PropertyModified("Owner", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Owner_Label As String
        Get
            Dim k = ""
            ' Label lookup order is user caption first, then the shared text for "Owner",
            ' defaulting to "Owner".
            If (Not Me.UserGetLabelDsc("Owner", k)) Then
                k = EnsembleViewModel.GetTextString("Owner", "Owner")
            End If
            Return k
        End Get
    End Property

    Public ReadOnly Property Owner_Visible As Boolean
        Get

            Dim v As Boolean


            ' Owner behaves like DiaryID: under Custom it is visible in every view mode, and empty
            ' Owner values are not hidden.
            Select Case Me.UserCodeCheckVisibility("Owner")


                Case TortenixCoreEnums.CheckVisibilityEnum.False_def
                    v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_def
                    v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            v = True

                        Case Else
                            v = True
                    End Select

            End Select


            Return v
        End Get
    End Property

    Public ReadOnly Property Owner_ToolTip() As String
        Get
            Dim t = Me.UserDefinedToolTip("Owner")

            ' Empty or Nothing user tooltip gives "Enter Owner".
            If t = "" Then
                t = "Enter Owner"
            End If

            Return t
        End Get
    End Property


    <VSEditor("tblDiary", "Subject", MaxLength:=250)>
    Public Property Subject As String
        Get
            ' Design mode returns literal text, so the bound control shows a visible sample
            ' string.
            If Bootstrapper.isDesignMode Then Return "(Subject Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Subject
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of String)("Subject")
            End If
            Return Nothing
        End Get
        Set(Value As String)
            'GUARD CLAUSE(s)
            If (Value Is Nothing) Then Exit Property

            Dim OldValue = Me.ItemModel.Subject

            ' String comparison inside ChangePropertyValue decides whether a notification is
            ' raised; the dirty marking below happens anyway.
            If Me.ChangePropertyValue(Of String)(Me.ItemModel.Subject, Value, "Subject") Then
                Me.RaisePropertyChanged("Subject")
            End If

            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            MyBase.PropertyModified("Subject", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim k = ""
            ' Falls back to the shared "Subject" text when the user has no caption for it.
            If (Not Me.UserGetLabelDsc("Subject", k)) Then
                k = EnsembleViewModel.GetTextString("Subject", "Subject")
            End If
            Return k
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get

            Dim v As Boolean


            Select Case Me.UserCodeCheckVisibility("Subject")


                Case TortenixCoreEnums.CheckVisibilityEnum.False_def
                    v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_def
                    v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode under Custom, an empty field is hidden. For example,
                            ' Subject = "" or Nothing gives False because both equal "" in Visual
                            ' Basic, while "Review" gives True; other view modes always show it.
                            If Me.Subject = "" Then
                                v = False
                            Else
                                v = True
                            End If

                        Case Else
                            v = True
                    End Select

            End Select


            Return v
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip() As String
        Get
            ' User tooltip wins; otherwise the fixed "Enter Subject" text is used.
            Dim t = Me.UserDefinedToolTip("Subject")

            If t = "" Then
                t = "Enter Subject"
            End If

            Return t
        End Get
    End Property


    <VSEditor("tblDiary", "Location", MaxLength:=250)>
    Public Property Location As String
        Get
            ' Design-time sample text, returned before the model is read.
            If Bootstrapper.isDesignMode Then Return "(Location Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Location
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of String)("Location")
            End If
            Return Nothing
        End Get
        Set(Value As String)
            'GUARD CLAUSE(s)
            If (Value Is Nothing) Then Exit Property

            Dim OldValue = Me.ItemModel.Location

            ' Notification only on an actual change; the model, this view model and an attached
            ' parent are flagged regardless.
            If Me.ChangePropertyValue(Of String)(Me.ItemModel.Location, Value, "Location") Then
                Me.RaisePropertyChanged("Location")
            End If

            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            MyBase.PropertyModified("Location", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Location_Label As String
        Get
            Dim k = ""
            ' User caption first, then the shared "Location" text.
            If (Not Me.UserGetLabelDsc("Location", k)) Then
                k = EnsembleViewModel.GetTextString("Location", "Location")
            End If
            Return k
        End Get
    End Property

    Public ReadOnly Property Location_Visible As Boolean
        Get

            Dim v As Boolean


            Select Case Me.UserCodeCheckVisibility("Location")


                Case TortenixCoreEnums.CheckVisibilityEnum.False_def
                    v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_def
                    v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Under Custom in Edit mode, Location is hidden while empty or Nothing
                            ' and shown once it has text.
                            If Me.Location = "" Then
                                v = False
                            Else
                                v = True
                            End If

                        Case Else
                            v = True
                    End Select

            End Select


            Return v
        End Get
    End Property

    Public ReadOnly Property Location_ToolTip() As String
        Get
            ' Falls back to "Enter Location" when no user tooltip is defined.
            Dim t = Me.UserDefinedToolTip("Location")

            If t = "" Then
                t = "Enter Location"
            End If

            Return t
        End Get
    End Property


    <VSEditor("tblDiary", "SubLocation", MaxLength:=100)>
    Public Property SubLocation As String
        Get
            ' Design mode returns a literal sample string.
            If Bootstrapper.isDesignMode Then Return "(SubLocation Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.SubLocation
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of String)("SubLocation")
            End If
            Return Nothing
        End Get
        Set(Value As String)
            'GUARD CLAUSE(s)
            If (Value Is Nothing) Then Exit Property

            Dim OldValue = Me.ItemModel.SubLocation

            ' Only a real change raises PropertyChanged for SubLocation.
            If Me.ChangePropertyValue(Of String)(Me.ItemModel.SubLocation, Value, "SubLocation") Then
                Me.RaisePropertyChanged("SubLocation")
            End If

            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            MyBase.PropertyModified("SubLocation", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property SubLocation_Label As String
        Get
            Dim k = ""
            If (Not Me.UserGetLabelDsc("SubLocation", k)) Then
                ' The shared text default carries a space ("Sub Location"), although the key does
                ' not.
                k = EnsembleViewModel.GetTextString("SubLocation", "Sub Location")
            End If
            Return k
        End Get
    End Property

    Public ReadOnly Property SubLocation_Visible As Boolean
        Get

            Dim v As Boolean


            Select Case Me.UserCodeCheckVisibility("SubLocation")


                Case TortenixCoreEnums.CheckVisibilityEnum.False_def
                    v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_def
                    v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Same empty-hides rule as Location: in Edit mode under Custom, "" or
                            ' Nothing gives False.
                            If Me.SubLocation = "" Then
                                v = False
                            Else
                                v = True
                            End If

                        Case Else
                            v = True
                    End Select

            End Select


            Return v
        End Get
    End Property

    Public ReadOnly Property SubLocation_ToolTip() As String
        Get
            ' Falls back to "Enter SubLocation" when the user tooltip is empty.
            Dim t = Me.UserDefinedToolTip("SubLocation")

            If t = "" Then
                t = "Enter SubLocation"
            End If

            Return t
        End Get
    End Property


    <VSEditor("tblDiary", "Description", MaxLength:=1000)>
    Public Property Description As String
        Get
            ' Design-time sample text for Description.
            If Bootstrapper.isDesignMode Then Return "(Description Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Description
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of String)("Description")
            End If
            Return Nothing
        End Get
        Set(Value As String)
            'GUARD CLAUSE(s)
            If (Value Is Nothing) Then Exit Property

            Dim OldValue = Me.ItemModel.Description

            ' Notification depends on ChangePropertyValue's result; the remaining steps always
            ' run.
            If Me.ChangePropertyValue(Of String)(Me.ItemModel.Description, Value, "Description") Then
                Me.RaisePropertyChanged("Description")
            End If

            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            MyBase.PropertyModified("Description", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Description_Label As String
        Get
            Dim k = ""
            ' User caption first, then the shared "Description" text.
            If (Not Me.UserGetLabelDsc("Description", k)) Then
                k = EnsembleViewModel.GetTextString("Description", "Description")
            End If
            Return k
        End Get
    End Property

    Public ReadOnly Property Description_Visible As Boolean
        Get

            Dim v As Boolean


            Select Case Me.UserCodeCheckVisibility("Description")


                Case TortenixCoreEnums.CheckVisibilityEnum.False_def
                    v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_def
                    v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Hidden in Edit mode under Custom while empty; any non-empty text
                            ' makes it visible.
                            If Me.Description = "" Then
                                v = False
                            Else
                                v = True
                            End If

                        Case Else
                            v = True
                    End Select

            End Select


            Return v
        End Get
    End Property

    Public ReadOnly Property Description_ToolTip() As String
        Get
            ' Falls back to "Enter Description".
            Dim t = Me.UserDefinedToolTip("Description")

            If t = "" Then
                t = "Enter Description"
            End If

            Return t
        End Get
    End Property


    <VSEditor("tblDiary", "ContactCategory")>
    Public Property ContactCategory As Integer
        Get
            ' Design mode returns the integer 1.
            If Bootstrapper.isDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ContactCategory
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Integer)("ContactCategory")
            End If
            ' With no model and no lookup row, Nothing yields 0 for an Integer.
            Return Nothing
        End Get
        Set
            ' Integers have no Nothing guard; every assigned value, including 0, goes through the
            ' write-through steps. ItemModel must be set.
            Dim OldValue = Me.ItemModel.ContactCategory

            If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.ContactCategory, Value, "ContactCategory") Then
                Me.RaisePropertyChanged("ContactCategory")
            End If

            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            MyBase.PropertyModified("ContactCategory", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim k = ""
            ' User caption first, then shared text with the default "Contact Category".
            If (Not Me.UserGetLabelDsc("ContactCategory", k)) Then
                k = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return k
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get

            Dim v As Boolean


            Select Case Me.UserCodeCheckVisibility("ContactCategory")


                Case TortenixCoreEnums.CheckVisibilityEnum.False_def
                    v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_def
                    v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Zero counts as empty: in Edit mode under Custom, ContactCategory 0
                            ' is hidden and 3 is shown.
                            If Me.ContactCategory = 0 Then
                                v = False
                            Else
                                v = True
                            End If

                        Case Else
                            v = True
                    End Select

            End Select


            Return v
        End Get
    End Property

    Public ReadOnly Property ContactCategory_ToolTip() As String
        Get
            ' Falls back to "Enter ContactCategory".
            Dim t = Me.UserDefinedToolTip("ContactCategory")

            If t = "" Then
                t = "Enter ContactCategory"
            End If

            Return t
        End Get
    End Property


    <VSEditor("tblDiary", "ActivityPlanYear")>
    Public Property ActivityPlanYear As Guid?
        Get
            ' Design mode returns a fixed Guid, which makes HasValue True there.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                ' A model whose ActivityPlanYear has no value falls through to the final Return
                ' Nothing. It does not try the lookup row, because the ElseIf is skipped once
                ' ItemModel exists.
                If (Me.ItemModel.ActivityPlanYear.HasValue) Then
                    Return Me.ItemModel.ActivityPlanYear
                End If
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Guid?)("ActivityPlanYear")
            End If
            ' Returns a Guid? without a value, which is what ActivityPlanYear_IsChecked and
            ' ActivityPlanYear_Visible test with HasValue.
            Return Nothing
        End Get
        Set
            ' The old value may itself lack a value; it is passed to PropertyModified as captured.
            Dim OldValue = Me.ItemModel.ActivityPlanYear

            ' Nullable comparison lets a cleared value and a set Guid count as different, so
            ' clearing raises the notification.
            If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.ActivityPlanYear, Value, "ActivityPlanYear") Then
                Me.RaisePropertyChanged("ActivityPlanYear")
            End If

            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            MyBase.PropertyModified("ActivityPlanYear", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim k = ""
            ' User caption first, then the shared text with the default "Activity Plan Year".
            If (Not Me.UserGetLabelDsc("ActivityPlanYear", k)) Then
                k = EnsembleViewModel.GetTextString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return k
        End Get
    End Property

    Public Property ActivityPlanYear_IsChecked As Boolean
        Get
            ' Checked exactly when ActivityPlanYear holds a value.
            Return Me.ActivityPlanYear.HasValue
        End Get
        Set
            ' Captures whether a value existed, and that Boolean is reported as the old value
            ' below.
            Dim OldValue = Me.ActivityPlanYear.HasValue

            ' Checking does not create a value, so after assigning True to an empty field the
            ' getter still returns False until a Guid is assigned to ActivityPlanYear.
            If Value Then
            Else
                ' Unchecking clears the value through the ActivityPlanYear setter, so the model,
                ' dirty flags and that property's own notifications update as well.
                Me.ActivityPlanYear = New Global.System.Nullable(Of Guid)
            End If

            MyBase.RaisePropertyChanged("ActivityPlanYear_IsChecked")
            ' Visible is re-raised because, under Custom in Edit mode, it depends on HasValue,
            ' which unchecking may just have changed.
            MyBase.RaisePropertyChanged("ActivityPlanYear_Visible")
            ' Runs on every assignment, including True, which changes no data.
            MyBase.PropertyModified("ActivityPlanYear_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get

            Dim v As Boolean


            Select Case Me.UserCodeCheckVisibility("ActivityPlanYear")


                Case TortenixCoreEnums.CheckVisibilityEnum.False_def
                    v = False

                Case TortenixCoreEnums.CheckVisibilityEnum.True_def
                    v = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Under Custom in Edit mode, the field is hidden when it holds no
                            ' value; other view modes show it.
                            If (Not Me.ActivityPlanYear.HasValue) Then
                                v = False
                            Else
                                v = True
                            End If

                        Case Else
                            v = True
                    End Select

            End Select


            Return v
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ToolTip() As String
        Get
            ' Falls back to "Enter ActivityPlanYear".
            Dim t = Me.UserDefinedToolTip("ActivityPlanYear")

            If t = "" Then
                t = "Enter ActivityPlanYear"
            End If

            Return t
        End Get
    End Property


    <VSEditor("tblDiary", "SessionNo")>
    Public Property SessionNo As Integer
        Get
            ' Design mode returns 1.
            If Bootstrapper.isDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.SessionNo
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Integer)("SessionNo")
            End If
            ' Without a model or lookup row, the result is 0.
            Return Nothing
        End Get
        Set
            ' Same write-through sequence as the other integer fields; 0 is accepted and stored.
            Dim OldValue = Me.ItemModel.SessionNo

            If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.SessionNo, Value, "SessionNo") Then
                Me.RaisePropertyChanged("SessionNo")
            End If

            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            MyBase.PropertyModified("SessionNo", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim k = ""
            ' User caption first, then shared text with the default "Session No".
            If (Not Me.UserGetLabelDsc("SessionNo", k)) Then
                k = EnsembleViewModel.GetTextString("SessionNo", "Session No")
            End If
            Return k
        End Get
    End Property

    Public ReadOnly Property SessionNo_Visible As Boolean
        Get

            Dim v As Boolean


            Select Case Me.UserCodeCheckVisibility("SessionNo")


                Case TortenixCoreEnums.CheckVisibilityEnum.False_def
                    v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_def
                    v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' A SessionNo of 0 is hidden in Edit mode under Custom; any other
                            ' number is shown.
                            If Me.SessionNo = 0 Then
                                v = False
                            Else
                                v = True
                            End If

                        Case Else
                            v = True
                    End Select

            End Select


            Return v
        End Get
    End Property

    Public ReadOnly Property SessionNo_ToolTip() As String
        Get
            ' Falls back to "Enter SessionNo".
            Dim t = Me.UserDefinedToolTip("SessionNo")

            If t = "" Then
                t = "Enter SessionNo"
            End If

            Return t
        End Get
    End Property


    <VSEditor("tblDiary", "ParentSessionNo")>
    Public Property ParentSessionNo As Integer
        Get
            ' Design mode returns 1.
            If Bootstrapper.isDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ParentSessionNo
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                ' Without a model, the lookup row supplies ParentSessionNo under the same key.
                Return Me.LKDiaryViewModel.GetValue(Of Integer)("ParentSessionNo")
            End If
            Return Nothing
        End Get
        Set
            ' Requires ItemModel; the old value is passed to PropertyModified after the change.
            Dim OldValue = Me.ItemModel.ParentSessionNo

            If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.ParentSessionNo, Value, "ParentSessionNo") Then
                Me.RaisePropertyChanged("ParentSessionNo")
            End If

            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            MyBase.PropertyModified("ParentSessionNo", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ParentSessionNo_Label As String
        Get
            Dim k = ""
            ' User caption first, then shared text with the default "Parent Session No".
            If (Not Me.UserGetLabelDsc("ParentSessionNo", k)) Then
                k = EnsembleViewModel.GetTextString("ParentSessionNo", "Parent Session No")
            End If
            Return k
        End Get
    End Property

    Public ReadOnly Property ParentSessionNo_Visible As Boolean
        Get

            Dim v As Boolean


            Select Case Me.UserCodeCheckVisibility("ParentSessionNo")


                Case TortenixCoreEnums.CheckVisibilityEnum.False_def
                    v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_def
                    v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Custom
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Like SessionNo, a value of 0 hides the field in Edit mode under
                            ' Custom.
                            If Me.ParentSessionNo = 0 Then
                                v = False
                            Else
                                v = True
                            End If

                        Case Else
                            v = True
                    End Select

            End Select


            Return v
        End Get
    End Property

    Public ReadOnly Property ParentSessionNo_ToolTip() As String
        Get
            ' Falls back to "Enter ParentSessionNo" when no user tooltip exists.
            Dim t = Me.UserDefinedToolTip("ParentSessionNo")

            If t = "" Then
                t = "Enter ParentSessionNo"
            End If

            Return t
        End Get
    End Property

#End Region '#Region "Local Key LK FK Refer Collections"

#End Region '#Region "Properties"


End Class
