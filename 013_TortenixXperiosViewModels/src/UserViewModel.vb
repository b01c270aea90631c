' Gives the user record card bindable values for the additional emails, the area filter flag, the
' area, auto-collapse and the default send-email choice, each with label, visibility and tooltip
' companions. Getters return a placeholder in design mode, otherwise read the loaded UserModel in
' ItemModel, and otherwise look the field up by name on LKUserViewModel. Setters write only when
' ItemModel is loaded, go through ChangePropertyValue, raise PropertyChanged only when the value
' changed, and then always report the old value to PropertyModified. Labels, tooltips and
' visibility each check a user-defined setting first and fall back to a language string or a
' view-mode rule.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class UserViewModel
    Inherits RecordCardBaseViewModel(Of UserModel)
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

#Region "Class Variables"
    ''' <summary>
    ''' Private state shared by the members of this partial class; in this part only _AreaLK is
    ''' read, by Area_IsChecked.
    ''' </summary>
    Private _ContactViewModel As ContactViewModel
    Private _UserRightViewModelCollection As UserRightViewModelCollection
    Private _IncludeContact As Boolean
    Private _ParentExtractViewModel As UserViewModel
    ''' <summary>
    ''' Area lookup entries used by Area_IsChecked: when it is empty, ticking the area option only
    ''' shows a message, and otherwise its first entry becomes the selected area, so it must be
    ''' filled before Area_IsChecked is set to True.
    ''' </summary>
    Private _AreaLK As List(Of LKAreaViewModel)
    Private _UserGroupLK As List(Of LKUserGroupViewModel)
    Private m_Area_AreaLK As LKAreaViewModel
    ''' <summary>
    ''' A plain public field, so assigning it raises no PropertyChanged and bound views are not told
    ''' of the change.
    ''' </summary>
    Public InviteEmailRequired As Boolean
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Private m_ZendevioStatus As String
    Private m_ShowInvite As Boolean
    Private m_HTMLSave As Boolean

#End Region

#Region "Get Properties"

#Region "AdditionalEmail1"
    ''' <summary>
    ''' The attribute ties this property to the AdditionalEmail1 column of tblUser with a maximum
    ''' length of 100.
    ''' </summary>
    <VSEditor("tblUser", "AdditionalEmail1", MaxLength:=100)>
    Public Property AdditionalEmail1() As String
        Get
            ' Design mode returns a visible marker string so the designer shows something in the
            ' field without a loaded record.
            If Bootstrapper.IsDesignMode = True Then
                Return "(AdditionalEmail1 Value)"
            ElseIf ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Return m.AdditionalEmail1
            ElseIf Me.LKUserViewModel IsNot Nothing Then
                ' Fallback when only a lookup row is bound: the value is fetched by the column
                ' name, so the string must match the lookup's field name exactly.
                Return Me.LKUserViewModel.GetValue(Of String)("AdditionalEmail1")

            End If
            ' With neither source present the field reads as Nothing, which the Visible check
            ' treats like an empty string.
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so this setter can blank the field with "" but
            ' can never set it back to Nothing, and nothing is written before a record is loaded.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                ' Captured before ChangePropertyValue runs so PropertyModified receives the value
                ' as it was before this assignment.
                Dim OldValue As String = m.AdditionalEmail1
                ' ChangePropertyValue decides whether the value actually changed; only then is
                ' PropertyChanged raised, so assigning the same text again does not notify
                ' bindings.
                Dim bChanged As Boolean = ChangePropertyValue(m.AdditionalEmail1, value, "AdditionalEmail1")
                If bChanged = True Then
                    RaisePropertyChanged("AdditionalEmail1")
                End If
                ' Called whether or not the value changed, so modification tracking sees every
                ' non-Nothing assignment made while a record is loaded.
                PropertyModified(Of String)("AdditionalEmail1", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Get the field label description - can be customised by admin user
    ''' </summary>
    ''' <value>Field label</value>
    Public ReadOnly Property AdditionalEmail1_Label() As String
        Get
            Dim DefaultText As String = ""
            ' UserGetLabelDsc is tried first; when it succeeds, DefaultText is returned as the
            ' call left it, and only on failure is the language string, with English fallback
            ' text, used.
            Dim Success As Boolean = UserGetLabelDsc("AdditionalEmail1", DefaultText)
            If Success = False Then
                DefaultText = XperiosLanguage.GetLanguageString("AdditionalEmail1", "Additional Email 1")
            End If
            Return DefaultText
        End Get
    End Property

    Public ReadOnly Property AdditionalEmail1_Visible() As Boolean
        Get
            ' User-code visibility wins outright when it says Hide or Show; only Notspecified
            ' falls through to the built-in rule below.
            Select Case UserCodeCheckVisibility("AdditionalEmail1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Edit mode hides the field when it is empty, while every other view mode
                    ' shows it regardless of content.
                    If MyBase.ViewMode = TortenixCoreEnums.XperiosViewMode.Edit Then
                        ' VB string equality treats Nothing as equal to "", so a field that was
                        ' never set is hidden here just like one set to an empty string.
                        If AdditionalEmail1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for a visibility result that matches none of the three cases above.
            Return False
        End Get
    End Property

    Public ReadOnly Property AdditionalEmail1_ToolTip() As String
        Get
            ' A user-defined tooltip is used when non-empty; an empty result falls back to the
            ' language string keyed by the field name plus _ToolTip.
            Dim DefaultText As String = UserDefinedToolTip("AdditionalEmail1")
            If DefaultText = "" Then
                DefaultText = XperiosLanguage.GetLanguageString("AdditionalEmail1_ToolTip", "Enter Additional Email 1")
            End If
            Return DefaultText
        End Get
    End Property

#End Region

#Region "AdditionalEmail2"
    ''' <summary>
    ''' Same pattern as AdditionalEmail1, bound to the AdditionalEmail2 column with a 100-character
    ''' limit.
    ''' </summary>
    <VSEditor("tblUser", "AdditionalEmail2", MaxLength:=100)>
    Public Property AdditionalEmail2() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AdditionalEmail2 Value)"
            ElseIf ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Return m.AdditionalEmail2
            ElseIf Me.LKUserViewModel IsNot Nothing Then
                Return Me.LKUserViewModel.GetValue(Of String)("AdditionalEmail2")

            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with the other string fields, Nothing is ignored, so clearing requires assigning
            ' "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Dim OldValue As String = m.AdditionalEmail2
                Dim bChanged As Boolean = ChangePropertyValue(m.AdditionalEmail2, value, "AdditionalEmail2")
                If bChanged = True Then
                    RaisePropertyChanged("AdditionalEmail2")
                End If
                PropertyModified(Of String)("AdditionalEmail2", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Get the field label description - can be customised by admin user
    ''' </summary>
    ''' <value>Field label</value>
    Public ReadOnly Property AdditionalEmail2_Label() As String
        Get
            Dim DefaultText As String = ""
            Dim Success As Boolean = UserGetLabelDsc("AdditionalEmail2", DefaultText)
            If Success = False Then
                DefaultText = XperiosLanguage.GetLanguageString("AdditionalEmail2", "Additional Email 2")
            End If
            Return DefaultText
        End Get
    End Property

    Public ReadOnly Property AdditionalEmail2_Visible() As Boolean
        Get
            ' Hide and Show from user code decide directly; otherwise the field hides in Edit mode
            ' only when empty.
            Select Case UserCodeCheckVisibility("AdditionalEmail2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = TortenixCoreEnums.XperiosViewMode.Edit Then
                        If AdditionalEmail2 = "" Then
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

    Public ReadOnly Property AdditionalEmail2_ToolTip() As String
        Get
            Dim DefaultText As String = UserDefinedToolTip("AdditionalEmail2")
            If DefaultText = "" Then
                DefaultText = XperiosLanguage.GetLanguageString("AdditionalEmail2_ToolTip", "Enter Additional Email 2")
            End If
            Return DefaultText
        End Get
    End Property

#End Region

#Region "AdditionalEmail3"
    ''' <summary>
    ''' Same pattern as AdditionalEmail1, bound to the AdditionalEmail3 column with a 100-character
    ''' limit.
    ''' </summary>
    <VSEditor("tblUser", "AdditionalEmail3", MaxLength:=100)>
    Public Property AdditionalEmail3() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AdditionalEmail3 Value)"
            ElseIf ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Return m.AdditionalEmail3
            ElseIf Me.LKUserViewModel IsNot Nothing Then
                Return Me.LKUserViewModel.GetValue(Of String)("AdditionalEmail3")

            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored and nothing is stored until ItemModel is loaded.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Dim OldValue As String = m.AdditionalEmail3
                Dim bChanged As Boolean = ChangePropertyValue(m.AdditionalEmail3, value, "AdditionalEmail3")
                If bChanged = True Then
                    RaisePropertyChanged("AdditionalEmail3")
                End If
                PropertyModified(Of String)("AdditionalEmail3", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Get the field label description - can be customised by admin user
    ''' </summary>
    ''' <value>Field label</value>
    Public ReadOnly Property AdditionalEmail3_Label() As String
        Get
            Dim DefaultText As String = ""
            Dim Success As Boolean = UserGetLabelDsc("AdditionalEmail3", DefaultText)
            If Success = False Then
                DefaultText = XperiosLanguage.GetLanguageString("AdditionalEmail3", "Additional Email 3")
            End If
            Return DefaultText
        End Get
    End Property

    Public ReadOnly Property AdditionalEmail3_Visible() As Boolean
        Get
            ' Notspecified in Edit mode hides an empty or unset value, since Nothing compares
            ' equal to "".
            Select Case UserCodeCheckVisibility("AdditionalEmail3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = TortenixCoreEnums.XperiosViewMode.Edit Then
                        If AdditionalEmail3 = "" Then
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

    Public ReadOnly Property AdditionalEmail3_ToolTip() As String
        Get
            Dim DefaultText As String = UserDefinedToolTip("AdditionalEmail3")
            If DefaultText = "" Then
                DefaultText = XperiosLanguage.GetLanguageString("AdditionalEmail3_ToolTip", "Enter Additional Email 3")
            End If
            Return DefaultText
        End Get
    End Property

#End Region

#Region "AdditionalEmail4"
    ''' <summary>
    ''' Same pattern as AdditionalEmail1, bound to the AdditionalEmail4 column with a 100-character
    ''' limit.
    ''' </summary>
    <VSEditor("tblUser", "AdditionalEmail4", MaxLength:=100)>
    Public Property AdditionalEmail4() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AdditionalEmail4 Value)"
            ElseIf ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Return m.AdditionalEmail4
            ElseIf Me.LKUserViewModel IsNot Nothing Then
                Return Me.LKUserViewModel.GetValue(Of String)("AdditionalEmail4")

            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored; an empty string is written through.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Dim OldValue As String = m.AdditionalEmail4
                Dim bChanged As Boolean = ChangePropertyValue(m.AdditionalEmail4, value, "AdditionalEmail4")
                If bChanged = True Then
                    RaisePropertyChanged("AdditionalEmail4")
                End If
                PropertyModified(Of String)("AdditionalEmail4", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Get the field label description - can be customised by admin user
    ''' </summary>
    ''' <value>Field label</value>
    Public ReadOnly Property AdditionalEmail4_Label() As String
        Get
            Dim DefaultText As String = ""
            Dim Success As Boolean = UserGetLabelDsc("AdditionalEmail4", DefaultText)
            If Success = False Then
                DefaultText = XperiosLanguage.GetLanguageString("AdditionalEmail4", "Additional Email 4")
            End If
            Return DefaultText
        End Get
    End Property

    Public ReadOnly Property AdditionalEmail4_Visible() As Boolean
        Get
            ' In Edit mode, for example, a value of "" gives Notspecified, then Edit, then hidden,
            ' while the same value in any other view mode is shown.
            Select Case UserCodeCheckVisibility("AdditionalEmail4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = TortenixCoreEnums.XperiosViewMode.Edit Then
                        If AdditionalEmail4 = "" Then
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

    Public ReadOnly Property AdditionalEmail4_ToolTip() As String
        Get
            Dim DefaultText As String = UserDefinedToolTip("AdditionalEmail4")
            If DefaultText = "" Then
                DefaultText = XperiosLanguage.GetLanguageString("AdditionalEmail4_ToolTip", "Enter Additional Email 4")
            End If
            Return DefaultText
        End Get
    End Property

#End Region

#Region "ApplyAreaFilter"
    ''' <summary>
    ''' Boolean field, so design mode and the no-source case both read as False rather than Nothing.
    ''' </summary>
    <VSEditor("tblUser", "ApplyAreaFilter")>
    Public Property ApplyAreaFilter() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Return m.ApplyAreaFilter
            ElseIf Me.LKUserViewModel IsNot Nothing Then
                Return Me.LKUserViewModel.GetValue(Of Boolean)("ApplyAreaFilter")

            End If
            Return False
        End Get
        Set(value As Boolean)
            ' Unlike the string setters there is no value guard, so both True and False are
            ' written whenever a record is loaded.
            If ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Dim OldValue As Boolean = m.ApplyAreaFilter
                Dim bChanged As Boolean = ChangePropertyValue(m.ApplyAreaFilter, value, "ApplyAreaFilter")
                If bChanged = True Then
                    RaisePropertyChanged("ApplyAreaFilter")
                End If
                ' Reported even when the value is unchanged, matching the other setters.
                PropertyModified(Of Boolean)("ApplyAreaFilter", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Get the field label description - can be customised by admin user
    ''' </summary>
    ''' <value>Field label</value>
    Public ReadOnly Property ApplyAreaFilter_Label() As String
        Get
            Dim DefaultText As String = ""
            Dim Success As Boolean = UserGetLabelDsc("ApplyAreaFilter", DefaultText)
            If Success = False Then
                DefaultText = XperiosLanguage.GetLanguageString("ApplyAreaFilter", "Apply Area Filter")
            End If
            Return DefaultText
        End Get
    End Property

    Public ReadOnly Property ApplyAreaFilter_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyAreaFilter")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so without a user-code setting this flag is shown
                    ' in every view mode.
                    If MyBase.ViewMode = TortenixCoreEnums.XperiosViewMode.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ApplyAreaFilter_ToolTip() As String
        Get
            Dim DefaultText As String = UserDefinedToolTip("ApplyAreaFilter")
            If DefaultText = "" Then
                DefaultText = XperiosLanguage.GetLanguageString("ApplyAreaFilter_ToolTip", "Enter Apply Area Filter")
            End If
            Return DefaultText
        End Get
    End Property

#End Region

#Region "Area"
    ''' <summary>
    ''' A nullable Guid, so unlike the string and byte fields the area can be cleared.
    ''' </summary>
    <VSEditor("tblUser", "Area")>
    Public Property Area() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                ' A stored value is returned as is, and a missing one becomes Nothing rather than
                ' a default Guid.
                If m.Area.HasValue = True Then Return m.Area.Value
                Return Nothing
            ElseIf Me.LKUserViewModel IsNot Nothing Then
                Return Me.LKUserViewModel.GetValue(Of System.Guid?)("Area")

            End If
            Return Nothing
        End Get
        Set(value As System.Guid?)
            ' No HasValue guard here, so assigning Nothing clears the area; this is the path
            ' Area_IsChecked uses when it is unticked.
            If ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Dim OldValue As System.Guid? = m.Area
                Dim bChanged As Boolean = ChangePropertyValue(m.Area, value, "Area")
                If bChanged = True Then
                    RaisePropertyChanged("Area")
                    ' Area_Visible and Area_AreaLK depend on whether an area is set, so they are
                    ' re-raised together with Area to keep the visibility and the lookup selection
                    ' in step.
                    RaisePropertyChanged("Area_Visible")
                    RaisePropertyChanged("Area_AreaLK")
                End If
                PropertyModified(Of System.Guid?)("Area", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Get the field label description - can be customised by admin user
    ''' </summary>
    ''' <value>Field label</value>
    Public ReadOnly Property Area_Label() As String
        Get
            Dim DefaultText As String = ""
            Dim Success As Boolean = UserGetLabelDsc("Area", DefaultText)
            If Success = False Then
                DefaultText = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return DefaultText
        End Get
    End Property

    ''' <summary>
    ''' A checkbox view of the nullable area: it reads True exactly when Area has a value, so it
    ''' never stores state of its own.
    ''' </summary>
    Public Property Area_IsChecked() As Boolean
        Get
            Return Area.HasValue
        End Get
        Set(value As Boolean)
            Dim bOldValue As Boolean = Area.HasValue
            ' Unticking clears Area through its setter, which raises the Area notifications and
            ' records the modification.
            If value = False Then
                Area = Nothing
            Else
                ' With no areas defined, ticking only shows a message and leaves Area unset, so
                ' reading Area_IsChecked afterwards still gives False.
                If _AreaLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Area_Label, "No 'Areas' found. Please close this form and define at least one 'Area' in order to select this option")
                Else
                    ' Ticking picks the first lookup entry as the initial area; for example, with
                    ' two entries in _AreaLK the one at index 0 is chosen.
                    Area_AreaLK = _AreaLK(0)
                    RaisePropertyChanged("Area_AreaLK")
                End If
            End If
            ' Raised on every path, including the no-areas message, so a bound checkbox re-reads
            ' Area.HasValue and falls back to unticked when no area could be set.
            RaisePropertyChanged("Area_IsChecked")
            RaisePropertyChanged("Area_Visible")

            ' The old checked state is taken from Area.HasValue before any change, so it reflects
            ' the area rather than the value just assigned.
            PropertyModified(Of Boolean)("Area_IsChecked", bOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Area_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = TortenixCoreEnums.XperiosViewMode.Edit Then
                        ' In Edit mode the area row is hidden until an area is set; other view
                        ' modes always show it.
                        If Area.HasValue = False Then
                            Return False
                        Else : Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Area_ToolTip() As String
        Get
            ' Custom tooltip first, then the Area_ToolTip language string.
            Dim DefaultText As String = UserDefinedToolTip("Area")
            If DefaultText = "" Then
                DefaultText = XperiosLanguage.GetLanguageString("Area_ToolTip", "Enter Area")
            End If
            Return DefaultText
        End Get
    End Property

#End Region

#Region "AutoCollapse"
    ''' <summary>
    ''' Boolean flag handled like ApplyAreaFilter: False in design mode and when no source is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblUser", "AutoCollapse")>
    Public Property AutoCollapse() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Return m.AutoCollapse
            ElseIf Me.LKUserViewModel IsNot Nothing Then
                Return Me.LKUserViewModel.GetValue(Of Boolean)("AutoCollapse")

            End If
            Return False
        End Get
        Set(value As Boolean)
            ' Both values are written whenever a record is loaded, with no value guard.
            If ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Dim OldValue As Boolean = m.AutoCollapse
                Dim bChanged As Boolean = ChangePropertyValue(m.AutoCollapse, value, "AutoCollapse")
                If bChanged = True Then
                    RaisePropertyChanged("AutoCollapse")
                End If
                PropertyModified(Of Boolean)("AutoCollapse", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Get the field label description - can be customised by admin user
    ''' </summary>
    ''' <value>Field label</value>
    Public ReadOnly Property AutoCollapse_Label() As String
        Get
            Dim DefaultText As String = ""
            Dim Success As Boolean = UserGetLabelDsc("AutoCollapse", DefaultText)
            If Success = False Then
                DefaultText = XperiosLanguage.GetLanguageString("AutoCollapse", "Auto Collapse")
            End If
            Return DefaultText
        End Get
    End Property

    Public ReadOnly Property AutoCollapse_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AutoCollapse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so only a user-code Hide can hide this flag.
                    If MyBase.ViewMode = TortenixCoreEnums.XperiosViewMode.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AutoCollapse_ToolTip() As String
        Get
            Dim DefaultText As String = UserDefinedToolTip("AutoCollapse")
            If DefaultText = "" Then
                DefaultText = XperiosLanguage.GetLanguageString("AutoCollapse_ToolTip", "Enter Auto Collapse")
            End If
            Return DefaultText
        End Get
    End Property

#End Region

#Region "DefaultSendEmail"

    ''' <summary>
    ''' Builds key and description pairs from DefaultSendEmailEnum and sorts them by description
    ''' text, not by numeric key; the query is rebuilt on every read.
    ''' </summary>
    Public ReadOnly Property DefaultSendEmailEnums As IEnumerable(Of KeyValuePair(Of UserModel.DefaultSendEmailEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of UserModel.DefaultSendEmailEnum).OrderBy(Function(x) x.Value)
        End Get
    End Property
    Public ReadOnly Property SelectedDefaultSendEmail As KeyValuePair(Of UserModel.DefaultSendEmailEnum, String)
        Get
            ' Matches the stored byte against the enum keys; when no value is set or nothing
            ' matches, FirstOrDefault returns a default pair whose description is Nothing.
            Return DefaultSendEmailEnums.Where(Function(x) DefaultSendEmail.HasValue AndAlso x.Key = DefaultSendEmail.Value).FirstOrDefault
        End Get
    End Property
    Public ReadOnly Property DefaultSendEmail_Formatted As String
        Get
            Dim DefaultText As String = ""
            ' A user-defined formatted value wins; otherwise the stored byte is mapped to fixed
            ' English text below.
            Dim Success As Boolean = UserGetFormattedValue("DefaultSendEmail", DefaultText)
            If Success = False Then
                ' The mapping is written out by number here rather than read from
                ' DefaultSendEmailEnum; for example, 3 gives "Additional Email 3", while 5, 6, 7,
                ' anything above 9, or no value at all match no case and give "".
                Select Case DefaultSendEmail
                    Case 0
                        Return "Work Email"
                    Case 1
                        Return "Additional Email 1"
                    Case 2
                        Return "Additional Email 2"
                    Case 3
                        Return "Additional Email 3"
                    Case 4
                        Return "Additional Email 4"
                    Case 8
                        Return "Business Email"
                    Case 9
                        Return "PrivateEmail"
                End Select
                ' Reached when no case matched, including when DefaultSendEmail is Nothing.
                Return ""
            End If
            ' Reached only when UserGetFormattedValue succeeded, returning the text it left in
            ' DefaultText.
            Return DefaultText
        End Get
    End Property
    ''' <summary>
    ''' Nullable byte holding the numeric code of the chosen send-email address, as mapped by
    ''' DefaultSendEmail_Formatted.
    ''' </summary>
    <VSEditor("tblUser", "DefaultSendEmail")>
    Public Property DefaultSendEmail() As System.Nullable(Of System.Byte)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode reports code 0, which the formatted text shows as "Work Email".
                Return 0
            ElseIf ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Return m.DefaultSendEmail
            ElseIf Me.LKUserViewModel IsNot Nothing Then
                Return Me.LKUserViewModel.GetValue(Of System.Byte?)("DefaultSendEmail")

            End If
            Return Nothing
        End Get
        Set(value As System.Nullable(Of System.Byte))
            ' Assigning Nothing is ignored, so once a code is stored it can be replaced but not
            ' cleared through this property.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                Dim m As UserModel
                m = CType(ItemModel, UserModel)
                Dim OldValue As System.Nullable(Of System.Byte) = m.DefaultSendEmail
                ' The unwrapped byte is passed, which the HasValue check above makes safe.
                Dim bChanged As Boolean = ChangePropertyValue(m.DefaultSendEmail, value.Value, "DefaultSendEmail")
                If bChanged = True Then
                    RaisePropertyChanged("DefaultSendEmail")
                    ' The formatted text is derived from this code, so it is re-raised whenever
                    ' the code changes.
                    RaisePropertyChanged("DefaultSendEmail_Formatted")
                End If
                PropertyModified(Of System.Nullable(Of System.Byte))("DefaultSendEmail", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Get the field label description - can be customised by admin user
    ''' </summary>
    ''' <value>Field label</value>
    Public ReadOnly Property DefaultSendEmail_Label() As String
        Get
            Dim DefaultText As String = ""
            Dim Success As Boolean = UserGetLabelDsc("DefaultSendEmail", DefaultText)
            If Success = False Then
                DefaultText = XperiosLanguage.GetLanguageString("DefaultSendEmail", "Default Send Email")
            End If
            Return DefaultText
        End Get
    End Property

    Public ReadOnly Property DefaultSendEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSendEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so without a user-code setting the choice is
                    ' always shown.
                    If MyBase.ViewMode = TortenixCoreEnums.XperiosViewMode.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the work email choice: only a user-code Hide removes it, and Show
    ''' or Notspecified both keep it.
    ''' </summary>
    Public ReadOnly Property DefaultSendEmail_WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSendEmail_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the work email option, checked under the DefaultSendEmail_AdditionalEmail1 key.
    ''' </summary>
    Public ReadOnly Property DefaultSendEmail_AdditionalEmail1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSendEmail_AdditionalEmail1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule, checked under the DefaultSendEmail_AdditionalEmail2 key.
    ''' </summary>
    Public ReadOnly Property DefaultSendEmail_AdditionalEmail2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSendEmail_AdditionalEmail2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule, checked under the DefaultSendEmail_AdditionalEmail3 key.
    ''' </summary>
    Public ReadOnly Property DefaultSendEmail_AdditionalEmail3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSendEmail_AdditionalEmail3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only for a visibility result outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

#End Region

#End Region

    Private m_UserGroupRightViewItems As IEnumerable(Of UserGroupRightNode)
#Region "Commands"

#End Region

End Class
