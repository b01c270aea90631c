' Wraps one row of a diary attendance listing (pupil names, diary and owner ids, register key
' details, session number, start time, subject and tuition applicant) so a view can bind to it.
' Each field property reads from and writes to a typed model held in the base class's
' ItemModelBase. In design mode the getters return placeholders, and with no model they return the
' type's default. Every setter goes through ChangePropertyValue, raises notifications, marks the
' model, the item and (when attached) the parent collection as modified, and then reports the old
' value to PropertyModified. Labels, tooltips, formatting and visibility first ask base-class user
' hooks, then fall back to fixed defaults.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One bindable list item. The parent collection and the underlying model are both held by
''' ListItemBaseViewModel, and the typed properties below cast them back to this screen's own types.
''' </summary>
Public Class Diary_SelectPupilAttendanceByActivityPlanYearViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Casts the base's untyped ParentListCollection to this screen's collection type. It is
    ''' Nothing when the constructor ran in design mode, because that path never sets
    ''' ParentListCollection.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As Diary_SelectPupilAttendanceByActivityPlanYearViewModelCollection
        Get
            Return CType(Me.ParentListCollection, Diary_SelectPupilAttendanceByActivityPlanYearViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' This is the only typed route to the row data, and every field property below goes through
    ''' it. The setter just replaces ItemModelBase and raises no notification itself, so bound views
    ''' may need a separate refresh after a model swap.
    ''' </summary>
    Public Overloads Property ItemModel() As Diary_SelectPupilAttendanceByActivityPlanYearModel
        Get
            Return CType(MyBase.ItemModelBase, Diary_SelectPupilAttendanceByActivityPlanYearModel)
        End Get
        Set(ByVal value As Diary_SelectPupilAttendanceByActivityPlanYearModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The MaxLength of 9 in the attribute is not checked by the setter below, which will pass a
    ''' longer string straight to ChangePropertyValue.
    ''' </summary>
    <VSEditor("tblRegisterKey", "ColourHex", MaxLength:=9)>
    Public Property ColourHex As String
        Get
            ' In design mode a fixed placeholder is returned so a designer shows text without any
            ' model or data access.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ColourHex Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ColourHex
                Else
                    ' With no model attached the getter returns Nothing. The visibility check
                    ' treats that the same as an empty string.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so this setter can never clear the field to Nothing. An
            ' empty string is accepted and goes through the full change pipeline.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The previous value is captured before ChangePropertyValue can overwrite the
                    ' model field, so PropertyModified later receives the true old value.
                    Dim PropertyValue As String = ItemModel.ColourHex
                    ' Notifications fire only when ChangePropertyValue reports a change. The
                    ' modified flags and PropertyModified below run either way, so assigning the
                    ' same value again still marks the row as modified.
                    If Me.ChangePropertyValue(Of String) _
                            (ItemModel.ColourHex, value, "ColourHex") = True Then
                        RaisePropertyChanged("ColourHex")
                        ' ColourHex_Visible depends on whether ColourHex is empty, so it is
                        ' re-raised so a bound view re-evaluates it after the value changes.
                        RaisePropertyChanged("ColourHex_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    ' Only an attached item flags its collection, which also avoids touching
                    ' ParentCollection when the item was built without one.
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    ' This runs last, after the model, the item and the collection are already
                    ' flagged, and passes the old value captured above together with True.
                    PropertyModified(Of String)("ColourHex", PropertyValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property ColourHex_Label As String
        Get
            Dim Dsc As String = ""
            ' The user hook is asked first and writes its text into Dsc. Only when it returns
            ' False is the language lookup used, with "Colour Hex" as its fallback text.
            If UserGetLabelDsc("ColourHex", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property ColourHex_Visible As Boolean
        Get
            ' IsFalse and IsTrue from the user hook force the result. Defined hands the decision
            ' to the view mode: in Normal mode an empty value is hidden, and in any other mode the
            ' field is shown. For example, a Normal-mode row whose ColourHex is "" gives False,
            ' while the same row in another view mode gives True.
            Select Case UserCodeCheckVisibility("ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Defined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' VB string equality treats Nothing as equal to "", so a row with no model
                        ' or a missing colour is hidden here as well.
                        If ColourHex = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any hook result other than the three handled cases ends up here and hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property ColourHex_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("ColourHex")

            ' An empty or Nothing tooltip from the user hook is replaced with a fixed "Enter ..."
            ' prompt. This prompt is not passed through the language lookup that the labels use.
            If Dsc = "" Then
                Dsc = "Enter ColourHex"
            End If
            Return Dsc
        End Get
    End Property

    <VSEditor("tblDiary", "DiaryID")>
    Public Property DiaryID As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time placeholder for Guid fields is the empty Guid.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DiaryID
                Else
                    ' Returning Nothing from a Guid property yields Guid.Empty, so callers cannot
                    ' tell "no model" apart from a stored empty id.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' Guid is a value type, so there is no Nothing guard like the string setters have.
            ' Every assignment reaches ChangePropertyValue while a model is present.
            If ItemModel IsNot Nothing Then
                Dim PropertyValue As Guid = ItemModel.DiaryID
                If Me.ChangePropertyValue(Of Guid) _
                        (ItemModel.DiaryID, value, "DiaryID") = True Then
                    RaisePropertyChanged("DiaryID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid)("DiaryID", PropertyValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property DiaryID_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("DiaryID", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Defined
                    ' Under Defined, both view-mode branches return True, so DiaryID is shown
                    ' unless the user hook forces IsFalse or returns an unhandled value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DiaryID_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("DiaryID")

            If Dsc = "" Then
                Dsc = "Enter DiaryID"
            End If
            Return Dsc
        End Get
    End Property

    <VSEditor("tblDiary", "Owner")>
    Public Property Owner As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Owner
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' Same write pipeline as DiaryID: old value captured, change attempted, then model,
            ' item and collection (if attached) flagged, then PropertyModified.
            If ItemModel IsNot Nothing Then
                Dim PropertyValue As Guid = ItemModel.Owner
                If Me.ChangePropertyValue(Of Guid) _
                        (ItemModel.Owner, value, "Owner") = True Then
                    RaisePropertyChanged("Owner")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid)("Owner", PropertyValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property Owner_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("Owner", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("Owner", "Owner")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property Owner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Owner")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Defined
                    ' As with DiaryID, Owner is visible in every view mode under Defined, because
                    ' no emptiness check is made on the Guid.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Owner_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("Owner")

            If Dsc = "" Then
                Dsc = "Enter Owner"
            End If
            Return Dsc
        End Get
    End Property

    <VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(PupilFirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilFirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored here too. Note that this setter raises only PupilFirstName, so
            ' PupilFirstName_Visible is re-read only when something else prompts a refresh.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PropertyValue As String = ItemModel.PupilFirstName
                    If Me.ChangePropertyValue(Of String) _
                            (ItemModel.PupilFirstName, value, "PupilFirstName") = True Then
                        RaisePropertyChanged("PupilFirstName")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified(Of String)("PupilFirstName", PropertyValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("PupilFirstName", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Defined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' In Normal mode a blank first name, or no model at all, hides the field,
                        ' because VB string comparison treats Nothing as "".
                        If PupilFirstName = "" Then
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

    Public ReadOnly Property PupilFirstName_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("PupilFirstName")

            If Dsc = "" Then
                Dsc = "Enter PupilFirstName"
            End If
            Return Dsc
        End Get
    End Property

    <VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(PupilLastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilLastName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PropertyValue As String = ItemModel.PupilLastName
                    If Me.ChangePropertyValue(Of String) _
                            (ItemModel.PupilLastName, value, "PupilLastName") = True Then
                        RaisePropertyChanged("PupilLastName")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified(Of String)("PupilLastName", PropertyValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("PupilLastName", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Defined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Same rule as the first name: in Normal view a blank or missing last name
                        ' hides the field.
                        If PupilLastName = "" Then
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

    Public ReadOnly Property PupilLastName_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("PupilLastName")

            If Dsc = "" Then
                Dsc = "Enter PupilLastName"
            End If
            Return Dsc
        End Get
    End Property

    <VSEditor("tblDiary", "RegisterKey")>
    Public Property RegisterKey As Guid?
        Get
            ' The design-time value is a nullable holding Guid.Empty, so HasValue is True and
            ' RegisterKey_IsChecked reads as checked in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Both branches hand back the model's nullable unchanged, so the result has a
                    ' value exactly when the model's RegisterKey has one. It is Nothing when there
                    ' is no model.
                    If ItemModel.RegisterKey.HasValue Then
                        Return ItemModel.RegisterKey
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Unlike the string setters, Nothing is a valid value here. Clearing the key runs the
            ' full change and modified pipeline.
            If ItemModel IsNot Nothing Then
                Dim PropertyValue As Guid? = ItemModel.RegisterKey
                If Me.ChangePropertyValue(Of Guid?) _
                        (ItemModel.RegisterKey, value, "RegisterKey") = True Then
                    RaisePropertyChanged("RegisterKey")
                    ' RegisterKey_Visible depends on whether the key is Nothing, so it is
                    ' re-raised whenever the key actually changes.
                    RaisePropertyChanged("RegisterKey_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid?)("RegisterKey", PropertyValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("RegisterKey", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' The checkbox state is derived purely from whether RegisterKey holds a value. It has no
    ''' storage of its own.
    ''' </summary>
    Public Property RegisterKey_IsChecked As Boolean
        Get
            Return RegisterKey.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The old checked state is read before any clearing, so PropertyModified reports the
            ' state as it was before this assignment.
            Dim PropertyValue As Boolean = RegisterKey.HasValue
            ' Unchecking clears the key through the RegisterKey setter, which marks the model and
            ' the item as modified. Checking does nothing to the key, so on a row with no key
            ' IsChecked stays False until a key is assigned.
            If value = False Then
                RegisterKey = Nothing
            End If
            ' These notifications and the PropertyModified call run on every assignment, even when
            ' the checked state did not change.
            RaisePropertyChanged("RegisterKey_IsChecked")
            RaisePropertyChanged("RegisterKey_Visible")
            PropertyModified(Of Boolean)("RegisterKey_IsChecked", PropertyValue, True)
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Defined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Is Nothing on a Guid? tests for a missing value. A key that holds
                        ' Guid.Empty still counts as present and stays visible.
                        If RegisterKey Is Nothing Then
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

    Public ReadOnly Property RegisterKey_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("RegisterKey")

            If Dsc = "" Then
                Dsc = "Enter RegisterKey"
            End If
            Return Dsc
        End Get
    End Property

    <VSEditor("tblRegisterKey", "RegisterKeyChar", MaxLength:=10)>
    Public Property RegisterKeyChar As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(RegisterKeyChar Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RegisterKeyChar
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored here as in the other string setters. The MaxLength of 10 in the
            ' attribute is not checked.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PropertyValue As String = ItemModel.RegisterKeyChar
                    If Me.ChangePropertyValue(Of String) _
                            (ItemModel.RegisterKeyChar, value, "RegisterKeyChar") = True Then
                        RaisePropertyChanged("RegisterKeyChar")
                        ' RegisterKeyChar_Visible hides a blank value in Normal view, so it is
                        ' re-raised after each actual change.
                        RaisePropertyChanged("RegisterKeyChar_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified(Of String)("RegisterKeyChar", PropertyValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property RegisterKeyChar_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("RegisterKeyChar", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("RegisterKeyChar", "Register Key Char")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property RegisterKeyChar_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKeyChar")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Defined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A blank or missing character hides the field in Normal view. Other view
                        ' modes show it regardless.
                        If RegisterKeyChar = "" Then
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

    Public ReadOnly Property RegisterKeyChar_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("RegisterKeyChar")

            If Dsc = "" Then
                Dsc = "Enter RegisterKeyChar"
            End If
            Return Dsc
        End Get
    End Property

    <VSEditor("tblRegisterKey", "RegisterKeyDsc", MaxLength:=50)>
    Public Property RegisterKeyDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(RegisterKeyDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RegisterKeyDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored. Any other string, including "", goes through ChangePropertyValue
            ' and the modified flags.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PropertyValue As String = ItemModel.RegisterKeyDsc
                    If Me.ChangePropertyValue(Of String) _
                            (ItemModel.RegisterKeyDsc, value, "RegisterKeyDsc") = True Then
                        RaisePropertyChanged("RegisterKeyDsc")
                        RaisePropertyChanged("RegisterKeyDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified(Of String)("RegisterKeyDsc", PropertyValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property RegisterKeyDsc_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("RegisterKeyDsc", Dsc) = False Then
                ' The fallback text "Register Key" is the same as RegisterKey's, but the lookup
                ' key differs, so the two labels can still be translated separately.
                Dsc = XperiosLanguage.GetLanguageString("RegisterKeyDsc", "Register Key")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property RegisterKeyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKeyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Defined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A blank or missing description hides the field in Normal view.
                        If RegisterKeyDsc = "" Then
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

    Public ReadOnly Property RegisterKeyDsc_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("RegisterKeyDsc")

            If Dsc = "" Then
                Dsc = "Enter RegisterKeyDsc"
            End If
            Return Dsc
        End Get
    End Property

    <VSEditor("tblDiary", "SessionNo")>
    Public Property SessionNo As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-time placeholder for the session number is 1, which is non-zero and
                ' so passes the visibility check.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SessionNo
                Else
                    ' Returning Nothing from an Integer property yields 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            ' This is a value-type setter, so there is no Nothing guard. Any integer, including 0,
            ' is written while a model is present.
            If ItemModel IsNot Nothing Then
                Dim PropertyValue As Integer = ItemModel.SessionNo
                If Me.ChangePropertyValue(Of Integer) _
                        (ItemModel.SessionNo, value, "SessionNo") = True Then
                    RaisePropertyChanged("SessionNo")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Integer)("SessionNo", PropertyValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("SessionNo", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Defined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Comparing an Integer with Nothing compares it with 0, so in Normal view
                        ' a session number of 0, or a row with no model, hides the field.
                        If SessionNo = Nothing Then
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

    Public ReadOnly Property SessionNo_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("SessionNo")

            If Dsc = "" Then
                Dsc = "Enter SessionNo"
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' A display string for StartDateTime. The user hook may supply the text, and otherwise a fixed
    ''' pattern is used.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("StartDateTime", FormattedValue) = False Then
                ' The pattern gives a two-digit day, an abbreviated month name taken from the
                ' current UI culture, and a two-digit year, joined by hyphens. Because it reads
                ' StartDateTime, the same empty-date rule as the getter applies.
                FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime As Date
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Outside design mode this line is never reached. Here CType turns the literal
                ' string into a Date using the current culture's conversion rules.
                Return CType("01-Jan-2000", Date)
            Else
                If ItemModel IsNot Nothing Then
                    ' The model stores a nullable date and .Value unwraps it. If the model holds
                    ' no value, .Value throws InvalidOperationException, so a row is expected to
                    ' carry a start time before it is read.
                    Return ItemModel.StartDateTime.Value
                Else
                    ' With no model the getter returns Date's default, Date.MinValue.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Date)
            If ItemModel IsNot Nothing Then
                ' An empty StartDateTime on the model is read as the default Date, so the old
                ' value reported for such a row is Date.MinValue.
                Dim PropertyValue As Date = ItemModel.StartDateTime.GetValueOrDefault()
                ' The Date value is widened to Date? so it can be compared with and stored into
                ' the model's nullable field. The setter itself can never store an empty date.
                If Me.ChangePropertyValue(Of Date?) _
                        (ItemModel.StartDateTime, value, "StartDateTime") = True Then
                    RaisePropertyChanged("StartDateTime")
                    ' StartDateTime_Formatted is derived from this value, so it is re-raised
                    ' together with the raw property.
                    RaisePropertyChanged("StartDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Date)("StartDateTime", PropertyValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("StartDateTime", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Defined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Comparing a Date with Nothing compares it with Date.MinValue. In Normal
                        ' view only a default date, such as the no-model case, is hidden.
                        If StartDateTime = Nothing Then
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

    Public ReadOnly Property StartDateTime_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("StartDateTime")

            If Dsc = "" Then
                Dsc = "Enter StartDateTime"
            End If
            Return Dsc
        End Get
    End Property

    <VSEditor("tblDiary", "Subject", MaxLength:=250)>
    Public Property Subject As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Subject Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Subject
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim PropertyValue As String = ItemModel.Subject
                    If Me.ChangePropertyValue(Of String) _
                            (ItemModel.Subject, value, "Subject") = True Then
                        RaisePropertyChanged("Subject")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified(Of String)("Subject", PropertyValue, True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Subject_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("Subject", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Defined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Subject = "" Then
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

    Public ReadOnly Property Subject_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("Subject")

            If Dsc = "" Then
                Dsc = "Enter Subject"
            End If
            Return Dsc
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' With no model, Nothing here yields Guid.Empty, just as for the other Guid
                    ' fields.
                    Return ItemModel.TuitionApplicant
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' The write pipeline matches the other Guid fields. A change raises TuitionApplicant,
            ' and the flags and PropertyModified run regardless of whether a change was reported.
            If ItemModel IsNot Nothing Then
                Dim PropertyValue As Guid = ItemModel.TuitionApplicant
                If Me.ChangePropertyValue(Of Guid) _
                        (ItemModel.TuitionApplicant, value, "TuitionApplicant") = True Then
                    RaisePropertyChanged("TuitionApplicant")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid)("TuitionApplicant", PropertyValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TuitionApplicant", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Defined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Both branches return True, so under Defined the applicant field is
                        ' always shown.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip() As String
        Get
            Dim Dsc As String = UserDefinedToolTip("TuitionApplicant")

            If Dsc = "" Then
                Dsc = "Enter TuitionApplicant"
            End If
            Return Dsc
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection. It gives Nothing rather than failing when the item has
    ''' no collection, as happens after design-mode construction.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same delegation and Nothing rule as ParentUpdateableViewModel, but for the container view
    ''' model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Attach controls both whether the item joins its collection's VmList and whether later edits
    ''' flag that collection as modified.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Diary_SelectPupilAttendanceByActivityPlanYearViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()
        ' In design mode the parent link, the Attached flag and the list registration are all
        ' skipped, so ParentCollection stays Nothing for such items.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach = True Then
                ' The item adds itself to the collection's list, so callers passing Attach True
                ' must not add it again or it would appear twice.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is set in both modes and before initialisation, so it is already in place
        ' when InitialiseViewModel runs.
        Me.ItemTypeDsc = "Diary_SelectPupilAttendanceByActivityPlanYears"
        ' The parent link and the list membership are established before InitialiseViewModel and
        ' DefineMenuToolBar run, so both already see the item in its collection when it is
        ' attached.
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a sample item for designers: a new empty collection, an item attached to it, and a
    ''' blank model.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectPupilAttendanceByActivityPlanYearViewModel_DesignMode As Diary_SelectPupilAttendanceByActivityPlanYearViewModel
        Get
            ' Outside design mode, Attach True makes the constructor add the item to this freshly
            ' created collection's VmList.
            Dim dItem As New Diary_SelectPupilAttendanceByActivityPlanYearViewModel(New Diary_SelectPupilAttendanceByActivityPlanYearViewModelCollection(), True)
            Dim dModel As New Diary_SelectPupilAttendanceByActivityPlanYearModel()
            ' The blank model is assigned straight to ItemModelBase after construction, so no
            ' change notification or modified flag is raised for it.
            dItem.ItemModelBase = dModel
            Return dItem
        End Get
    End Property
End Class
