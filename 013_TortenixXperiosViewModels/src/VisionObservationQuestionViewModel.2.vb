' Presents one question record to a card view. Each stored column gets a value property with
' _Label, _Visible and _ToolTip companions, and the category columns are exposed read-only from
' VisionObservationCategory_VisionObservationCategoryLK. Value getters read ItemModel when it is
' set and otherwise the row held by LKViewModel. Setters write only ItemModel, raising
' PropertyChanged on a reported change and calling PropertyModified on every assignment that
' passes their guard. GetItemAsync loads the category list through LoadLookupsAsync before
' fetching the record, and GetLookupItemAsync fetches only the lookup row. SaveDataAsync wraps the
' proxy update in user-code hooks, then UpdateLKDataAsync sends a copied model to the sync store
' and adjusts a shared lookup collection, and only after that are the model's changes accepted.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class VisionObservationQuestionViewModel
    Inherits RecordCardBaseViewModel(Of VisionObservationQuestionModel)

#Region "Extract Model Properties"
#Region "Model Properties"

    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer1",MaxLength:=512)>
    Public Property Answer1() As String
        '===================================================================================================
        Get
            ' In the designer a fixed placeholder is returned and neither model is read.
            If Bootstrapper.IsDesignMode Then Return "(Answer1 Value)"
            ' ItemModel is read first, then the lookup row. With neither, the getter returns
            ' Nothing.
            If ItemModel IsNot Nothing Then
                ' A set ItemModel is returned even when its Answer1 is Nothing. The lookup row is
                ' not tried as a second fallback, so a loaded record with no text reads Nothing
                ' whatever the lookup row holds.
                Return ItemModel.Answer1
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' This branch runs when LKViewModel holds a question row but ItemModel is Nothing,
                ' as after GetLookupItemAsync on a card whose full record has not been fetched.
                ' The column is named by the string "Answer1", which the compiler does not check
                ' against the property name.
                Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer1")
            Else
                ' With neither source, as on a card before any fetch, bindings receive Nothing.
                ' Answer1_Visible then hides the field in View mode, because Nothing compares
                ' equal to "".
                Return Nothing
            End If
        End Get
        Set
            ' Assigning Nothing is ignored, so the text cannot be reset to null through this
            ' setter, though "" is accepted. The VSEditor MaxLength of 512 is not checked here.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is captured before the change, so PropertyModified receives the
                ' prior value.
                Dim OldValue = ItemModel.Answer1
                ' PropertyChanged fires only when ChangePropertyValue reports a change.
                ' PropertyModified below runs either way.
                If ChangePropertyValue(ItemModel.Answer1, Value, propertyName:="Answer1") Then RaisePropertyChanged("Answer1")
                ' PropertyModified gets the name, the captured prior text and True. Assigning the
                ' same text twice, for example "Yes" and then "Yes", calls it both times, and the
                ' second call reports "Yes" as the old value.
                PropertyModified(Of String)("Answer1", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer1_Label() As String
        '===================================================================================================
        Get
            ' If UserGetLabelDsc reports True without writing to DisplayValue, this starting ""
            ' becomes the label.
            Dim DisplayValue As String = ""
            ' When UserGetLabelDsc returns True, whatever it left in DisplayValue is used.
            ' Otherwise the language string for key "Answer1" is used, with "Answer 1" as fallback
            ' text.
            If Not UserGetLabelDsc("Answer1", DisplayValue) Then
                ' The label uses the bare key "Answer1" while the tooltip uses "Answer1_ToolTip",
                ' so the two texts are translated under separate entries.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer1", "Answer 1")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer1_Visible() As Boolean
        '===================================================================================================
        Get
            ' Hide and Show from user code take priority. Notspecified falls back to the view
            ' mode, and any other result hides the field.
            Select Case UserCodeCheckVisibility("Answer1")
                ' A Hide from user code wins in every ViewMode, so the field can be hidden even in
                ' edit modes where the code below would show it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Show wins the same way, which keeps an empty Answer1 visible in View mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read only when user code returned Notspecified.
                    Select Case ViewMode
                        ' Answer1 is read through its own getter. In design mode the placeholder
                        ' text is tested, so the field shows in View mode in the designer.
                        Case TortenixCoreEnums.CardViewModeEnum.View
                            ' In View mode an empty answer is hidden, and because VB's = treats
                            ' Nothing like "", an unset answer is hidden too. Every other mode
                            ' shows it.
                            If Answer1 = "" Then Return False Else Return True
                        ' Every mode other than View shows the field, so an empty answer stays on
                        ' screen while it can still be typed in.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer1_ToolTip() As String
        '===================================================================================================
        Get
            ' A user tooltip that is Nothing or "" falls back to the language string. VB's =
            ' matches both.
            Dim DisplayValue As String = UserDefinedToolTip("Answer1")
            ' For example, a user tooltip "Pick one" is returned unchanged. An empty one yields
            ' the "Answer1_ToolTip" language entry, or "Enter Answer 1" when that entry is
            ' missing.
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer1_ToolTip", "Enter Answer 1")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer1Points")>
    Public Property Answer1Points() As Byte
        '===================================================================================================
        Get
            ' Design mode shows 1 point without touching ItemModel or the lookup row.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                ' A zero held in ItemModel is returned as 0. It does not fall through to the
                ' lookup row.
                Return ItemModel.Answer1Points
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' Read only while ItemModel is Nothing. The lookup row's "Answer1Points" column is
                ' converted through GetValue(Of Byte).
                Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer1Points")
            Else
                ' Return Nothing in a Byte property yields 0, so with no model and no lookup the
                ' points read as 0.
                Return Nothing
            End If
        End Get
        Set
            ' There is no null guard here, unlike the text setters. A Byte cannot be Nothing, and
            ' Nothing passed by a caller arrives as 0.
            If ItemModel IsNot Nothing Then
                ' OldValue is read before ChangePropertyValue runs, so changing 3 points to 5
                ' reports 3 to PropertyModified.
                Dim OldValue = ItemModel.Answer1Points
                ' Byte limits points to 0–255. A caller converting a larger number raises
                ' OverflowException before the setter runs.
                If ChangePropertyValue(ItemModel.Answer1Points, Value, propertyName:="Answer1Points") Then RaisePropertyChanged("Answer1Points")
                ' This call sits outside the If, so assigning 5 over 5 still records a
                ' modification, with 5 as the old value.
                PropertyModified(Of Byte)("Answer1Points", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer1Points_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' User code may supply this label through UserGetLabelDsc. The language entry is
            ' consulted only when that call returns False.
            If Not UserGetLabelDsc("Answer1Points", DisplayValue) Then
                ' The text "Answer 1 Points" is used only when no "Answer1Points" language entry
                ' exists.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer1Points", "Answer 1 Points")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer1Points_Visible() As Boolean
        '===================================================================================================
        Get
            ' Points have no View-mode rule. Without a user-code decision they always show, even
            ' at 0.
            Select Case UserCodeCheckVisibility("Answer1Points")
                ' Hide from user code is one of only two ways this field returns False. The
                ' Notspecified branch below never does.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The inner Select has a single Case Else, so every ViewMode, View
                        ' included, returns True. ViewMode is evaluated but does not affect the
                        ' result.
                        Case Else : Return True
                    End Select
                ' An enum value other than Hide, Show or Notspecified hides the points field,
                ' while Notspecified shows it.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer1Points_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer1Points")
            ' An empty or Nothing user tooltip gives the "Answer1Points_ToolTip" entry, which
            ' falls back to "Enter Answer 1 Points".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer1Points_ToolTip", "Enter Answer 1 Points")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer2",MaxLength:=512)>
    Public Property Answer2() As String
        '===================================================================================================
        Get
            ' Same sources and designer placeholder as Answer1.
            If Bootstrapper.IsDesignMode Then Return "(Answer2 Value)"
            ' As for Answer1, a present ItemModel is always the source, even when its Answer2 is
            ' Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Answer2
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' The key "Answer2" is a literal string, so a renamed column needs this key
                ' changed by hand. The compiler does not tie it to the property name.
                Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer2")
            Else
                ' With no model and no lookup row the getter gives Nothing, which Answer2_Visible
                ' counts as empty in View mode.
                Return Nothing
            End If
        End Get
        Set
            ' Nothing is ignored, as for Answer1. With no ItemModel the value is dropped, and the
            ' lookup row is never written from here.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs. For example, "No" replaced by "Never"
                ' reports "No" as the old value.
                Dim OldValue = ItemModel.Answer2
                ' Only "Answer2" is named in this notification. Answer2_Visible, which reads this
                ' text in View mode, is not named here.
                If ChangePropertyValue(ItemModel.Answer2, Value, propertyName:="Answer2") Then RaisePropertyChanged("Answer2")
                ' PropertyModified is called with True here, as it is in every setter in this
                ' class.
                PropertyModified(Of String)("Answer2", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer2_Label() As String
        '===================================================================================================
        Get
            ' Starting at "" means a True result from UserGetLabelDsc that writes nothing gives an
            ' empty label.
            Dim DisplayValue As String = ""
            If Not UserGetLabelDsc("Answer2", DisplayValue) Then
                ' The language key matches the property name, so a renamed property also needs a
                ' new language entry.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer2", "Answer 2")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer2_Visible() As Boolean
        '===================================================================================================
        Get
            ' User code is asked on each read with the key "Answer2", and the Select maps its
            ' answer to a Boolean.
            Select Case UserCodeCheckVisibility("Answer2")
                ' Hide takes effect in View and edit modes alike.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CardViewModeEnum.View
                            ' Hidden in View mode when empty or unset. Shown in every other mode.
                            If Answer2 = "" Then Return False Else Return True
                        ' Outside View mode the field shows even with no text, so it can be filled
                        ' in.
                        Case Else : Return True
                    End Select
                ' Any other enum value hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer2_ToolTip() As String
        '===================================================================================================
        Get
            ' Falls back to the "Answer2_ToolTip" language entry when user code supplies none.
            Dim DisplayValue As String = UserDefinedToolTip("Answer2")
            ' An empty user tooltip is replaced by the "Answer2_ToolTip" entry, with "Enter Answer
            ' 2" as that entry's fallback.
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer2_ToolTip", "Enter Answer 2")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer2Points")>
    Public Property Answer2Points() As Byte
        '===================================================================================================
        Get
            ' Design mode returns 1 before either source is read, so designer previews need no
            ' model.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                ' A present ItemModel always supplies the points, even when they are 0.
                Return ItemModel.Answer2Points
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' Used only while ItemModel is Nothing and a lookup row exists, for example after
                ' GetLookupItemAsync.
                Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer2Points")
            Else
                ' The Byte return type turns Nothing into 0.
                Return Nothing
            End If
        End Get
        Set
            ' Same rule as Answer1Points: only ItemModel is written, and the value is limited to
            ' 0–255 by its type.
            If ItemModel IsNot Nothing Then
                ' Read first, so PropertyModified gets the earlier value, for example 2 when 2
                ' becomes 4.
                Dim OldValue = ItemModel.Answer2Points
                ' ChangePropertyValue's Boolean result decides only whether "Answer2Points" is
                ' announced.
                If ChangePropertyValue(ItemModel.Answer2Points, Value, propertyName:="Answer2Points") Then RaisePropertyChanged("Answer2Points")
                ' Runs for every assignment that reaches this point, whether or not the value
                ' changed.
                PropertyModified(Of Byte)("Answer2Points", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer2Points_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The label comes from user code first, then the "Answer2Points" language entry, then
            ' "Answer 2 Points".
            If Not UserGetLabelDsc("Answer2Points", DisplayValue) Then
                DisplayValue = XperiosLanguage.GetLanguageString("Answer2Points", "Answer 2 Points")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer2Points_Visible() As Boolean
        '===================================================================================================
        Get
            ' Shown whenever user code gives no decision, whatever the mode.
            Select Case UserCodeCheckVisibility("Answer2Points")
                ' Hide wins in every mode. Apart from Hide, only an unrecognised enum value gives
                ' False below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every ViewMode returns True here, View included, so a score of 0 still
                        ' shows.
                        Case Else : Return True
                    End Select
                ' An enum value outside the three named cases hides the points.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer2Points_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer2Points")
            ' An empty user tooltip falls back to "Answer2Points_ToolTip", and then to "Enter
            ' Answer 2 Points".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer2Points_ToolTip", "Enter Answer 2 Points")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer3",MaxLength:=512)>
    Public Property Answer3() As String
        '===================================================================================================
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer3 Value)"
            ' ItemModel is checked first. The LKVisionObservationQuestionViewModel cast runs only
            ' when ItemModel is Nothing, because ElseIf is evaluated only then.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Answer3
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' Each read of this branch goes through the LKVisionObservationQuestionViewModel
                ' property, so its CType runs on every call.
                Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer3")
            Else
                ' No source yields Nothing, which the View-mode test below counts as empty.
                Return Nothing
            End If
        End Get
        Set
            ' Nothing is ignored, so clearing an answer needs "" rather than Nothing.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' OldValue holds the third answer as it was before this assignment.
                Dim OldValue = ItemModel.Answer3
                ' For example, replacing "Rarely" with "Often" raises PropertyChanged("Answer3")
                ' if ChangePropertyValue reports the change.
                If ChangePropertyValue(ItemModel.Answer3, Value, propertyName:="Answer3") Then RaisePropertyChanged("Answer3")
                ' Reports the prior text, for example "Rarely", whether or not a change was
                ' reported.
                PropertyModified(Of String)("Answer3", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer3_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' User code gets the first chance at the label under the key "Answer3".
            If Not UserGetLabelDsc("Answer3", DisplayValue) Then
                ' Without a user label the "Answer3" entry is used, or "Answer 3" when that entry
                ' is missing.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer3", "Answer 3")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer3_Visible() As Boolean
        '===================================================================================================
        Get
            ' The user-code decision is read on each access, so its answer can change from one
            ' read to the next.
            Select Case UserCodeCheckVisibility("Answer3")
                ' Hide from user code wins over any mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' Show keeps the field visible even when Answer3 is empty in View mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CardViewModeEnum.View
                            ' An unset third answer disappears in View mode, like the others.
                            If Answer3 = "" Then Return False Else Return True
                        ' In edit modes an unset third answer still shows.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer3_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer3")
            ' A blank user tooltip falls back to "Answer3_ToolTip", then to "Enter Answer 3".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer3_ToolTip", "Enter Answer 3")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer3Points")>
    Public Property Answer3Points() As Byte
        '===================================================================================================
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Design mode has already returned 1 above, so this check runs only at run time.
            If ItemModel IsNot Nothing Then
                ' ItemModel's value is used even when it is 0.
                Return ItemModel.Answer3Points
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' The "Answer3Points" column of the lookup row is read as a Byte.
                Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer3Points")
            Else
                ' Nothing becomes 0 through the Byte return type.
                Return Nothing
            End If
        End Get
        Set
            ' Points change independently of the answer text. Zero points with an empty answer are
            ' still stored.
            If ItemModel IsNot Nothing Then
                ' Captured before the change so the earlier points reach PropertyModified.
                Dim OldValue = ItemModel.Answer3Points
                ' For example, 0 changed to 2 raises PropertyChanged("Answer3Points"), provided
                ' ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.Answer3Points, Value, propertyName:="Answer3Points") Then RaisePropertyChanged("Answer3Points")
                ' PropertyModified runs even when 2 is assigned over 2.
                PropertyModified(Of Byte)("Answer3Points", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer3Points_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' Label lookup for the third answer's points starts with user code.
            If Not UserGetLabelDsc("Answer3Points", DisplayValue) Then
                ' The fallback text "Answer 3 Points" applies only when no "Answer3Points" entry
                ' exists.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer3Points", "Answer 3 Points")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer3Points_Visible() As Boolean
        '===================================================================================================
        Get
            ' Only user code can hide this field in the normal path.
            Select Case UserCodeCheckVisibility("Answer3Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every ViewMode returns True, so a 0 score still shows in View mode.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer3Points_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer3Points")
            ' Falls back to the "Answer3Points_ToolTip" entry when user code gives no tooltip.
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer3Points_ToolTip", "Enter Answer 3 Points")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer4",MaxLength:=512)>
    Public Property Answer4() As String
        '===================================================================================================
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer4 Value)"
            ' The fourth answer follows the same order as the others: designer placeholder, then
            ' ItemModel, then the lookup row.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Answer4
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' Reads the "Answer4" column from the lookup row when no ItemModel is loaded.
                Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer4")
            Else
                ' No model and no lookup row give Nothing.
                Return Nothing
            End If
        End Get
        Set
            ' Same guard as Answer1: only non-null text reaches ItemModel.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Holds the text before the assignment, for PropertyModified.
                Dim OldValue = ItemModel.Answer4
                ' "Answer4" is announced only when ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.Answer4, Value, propertyName:="Answer4") Then RaisePropertyChanged("Answer4")
                ' Runs for each non-null assignment while ItemModel is set.
                PropertyModified(Of String)("Answer4", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer4_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' User code may provide the label under the key "Answer4".
            If Not UserGetLabelDsc("Answer4", DisplayValue) Then
                ' Fallback text "Answer 4" covers a missing "Answer4" language entry.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer4", "Answer 4")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer4_Visible() As Boolean
        '===================================================================================================
        Get
            ' Trace: Notspecified in View mode with Answer4 "Blue" gives True, and with Answer4
            ' Nothing gives False. Show from user code gives True in either case.
            Select Case UserCodeCheckVisibility("Answer4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CardViewModeEnum.View
                            ' Hidden in View mode when empty or unset.
                            If Answer4 = "" Then Return False Else Return True
                        ' Edit modes show the field regardless of its text.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer4_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer4")
            ' A blank user tooltip falls back to "Answer4_ToolTip", then to "Enter Answer 4".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer4_ToolTip", "Enter Answer 4")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer4Points")>
    Public Property Answer4Points() As Byte
        '===================================================================================================
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A loaded ItemModel supplies the points, including 0.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Answer4Points
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' The lookup row is read only when ItemModel is Nothing.
                Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer4Points")
            Else
                ' The Byte return type turns Nothing into 0.
                Return Nothing
            End If
        End Get
        Set
            ' Both events follow Answer1Points: PropertyChanged only on a real change,
            ' PropertyModified always.
            If ItemModel IsNot Nothing Then
                ' The prior points are captured here, for example 1 when 1 becomes 3.
                Dim OldValue = ItemModel.Answer4Points
                If ChangePropertyValue(ItemModel.Answer4Points, Value, propertyName:="Answer4Points") Then RaisePropertyChanged("Answer4Points")
                ' Reports the prior points even when nothing changed.
                PropertyModified(Of Byte)("Answer4Points", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer4Points_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The label key "Answer4Points" is tried in user code first.
            If Not UserGetLabelDsc("Answer4Points", DisplayValue) Then
                ' Falls back to "Answer 4 Points" when the language entry is missing.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer4Points", "Answer 4 Points")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer4Points_Visible() As Boolean
        '===================================================================================================
        Get
            ' Hide from user code is the usual way to hide this field.
            Select Case UserCodeCheckVisibility("Answer4Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every mode returns True, with no test on the value.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer4Points_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer4Points")
            ' A blank user tooltip falls back to "Answer4Points_ToolTip".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer4Points_ToolTip", "Enter Answer 4 Points")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer5",MaxLength:=512)>
    Public Property Answer5() As String
        '===================================================================================================
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer5 Value)"
            ' A loaded ItemModel supplies Answer5 even when it is Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Answer5
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' Used only while ItemModel is Nothing, reading the "Answer5" column.
                Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer5")
            Else
                ' No model and no lookup row give Nothing.
                Return Nothing
            End If
        End Get
        Set
            ' Nothing is ignored, and the 512-character MaxLength is left to the editor and the
            ' data layer.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Captures the fifth answer before it changes.
                Dim OldValue = ItemModel.Answer5
                ' The notification names only "Answer5". The change reaches Answer5_Visible only
                ' when a binding next reads it.
                If ChangePropertyValue(ItemModel.Answer5, Value, propertyName:="Answer5") Then RaisePropertyChanged("Answer5")
                ' Reports the captured text with True, as the other setters do.
                PropertyModified(Of String)("Answer5", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer5_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The user label is tried first under the key "Answer5".
            If Not UserGetLabelDsc("Answer5", DisplayValue) Then
                ' Fallback text "Answer 5" covers a missing language entry.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer5", "Answer 5")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer5_Visible() As Boolean
        '===================================================================================================
        Get
            ' User code is asked about "Answer5" on each read.
            Select Case UserCodeCheckVisibility("Answer5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CardViewModeEnum.View
                            ' Hidden in View mode when empty or unset.
                            If Answer5 = "" Then Return False Else Return True
                        ' Edit modes show the field whatever its text.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer5_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer5")
            ' A blank user tooltip falls back to "Answer5_ToolTip", then to "Enter Answer 5".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer5_ToolTip", "Enter Answer 5")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer5Points")>
    Public Property Answer5Points() As Byte
        '===================================================================================================
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A loaded ItemModel's value is used, even 0.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Answer5Points
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' The lookup row's "Answer5Points" column is read as a Byte.
                Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer5Points")
            Else
                ' Nothing becomes 0 here.
                Return Nothing
            End If
        End Get
        Set
            ' The prior value is captured first for PropertyModified, as in the other points
            ' setters.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Answer5Points
                ' PropertyChanged is raised only when ChangePropertyValue reports a change, for
                ' example 4 to 6.
                If ChangePropertyValue(ItemModel.Answer5Points, Value, propertyName:="Answer5Points") Then RaisePropertyChanged("Answer5Points")
                ' Runs whether or not the points changed.
                PropertyModified(Of Byte)("Answer5Points", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer5Points_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The user label is checked first under "Answer5Points".
            If Not UserGetLabelDsc("Answer5Points", DisplayValue) Then
                ' Fallback text "Answer 5 Points" covers a missing language entry.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer5Points", "Answer 5 Points")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer5Points_Visible() As Boolean
        '===================================================================================================
        Get
            ' Only Hide, or an unrecognised enum value, gives False.
            Select Case UserCodeCheckVisibility("Answer5Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every mode returns True, so a 0 score stays visible.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer5Points_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer5Points")
            ' A blank user tooltip falls back to "Answer5Points_ToolTip".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer5Points_ToolTip", "Enter Answer 5 Points")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer6",MaxLength:=512)>
    Public Property Answer6() As String
        '===================================================================================================
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer6 Value)"
            ' ItemModel comes before the lookup row, as for every answer.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Answer6
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' Reads the "Answer6" column only while ItemModel is Nothing.
                Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer6")
            Else
                ' Nothing when neither source exists.
                Return Nothing
            End If
        End Get
        Set
            ' Same null guard and ItemModel-only write as the other answers.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Captures the sixth answer before the change.
                Dim OldValue = ItemModel.Answer6
                ' For example, "Never" replaced by "Sometimes" raises PropertyChanged("Answer6")
                ' if a change is reported.
                If ChangePropertyValue(ItemModel.Answer6, Value, propertyName:="Answer6") Then RaisePropertyChanged("Answer6")
                ' The prior text, for example "Never", goes to PropertyModified.
                PropertyModified(Of String)("Answer6", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer6_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The user label is tried first under "Answer6".
            If Not UserGetLabelDsc("Answer6", DisplayValue) Then
                ' Fallback text "Answer 6" covers a missing entry.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer6", "Answer 6")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer6_Visible() As Boolean
        '===================================================================================================
        Get
            ' User code is asked about "Answer6" on each read.
            Select Case UserCodeCheckVisibility("Answer6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CardViewModeEnum.View
                            ' Hidden in View mode when empty or unset.
                            If Answer6 = "" Then Return False Else Return True
                        ' Edit modes always show the sixth answer.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide it.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer6_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer6")
            ' A blank user tooltip falls back to "Answer6_ToolTip".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer6_ToolTip", "Enter Answer 6")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer6Points")>
    Public Property Answer6Points() As Byte
        '===================================================================================================
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A loaded ItemModel's points are used, even 0.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Answer6Points
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' The "Answer6Points" column is read only without ItemModel.
                Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer6Points")
            Else
                ' Nothing becomes 0 through the Byte return type.
                Return Nothing
            End If
        End Get
        Set
            ' A Byte assignment with no ItemModel is discarded.
            If ItemModel IsNot Nothing Then
                ' Captured so PropertyModified receives the earlier points.
                Dim OldValue = ItemModel.Answer6Points
                ' "Answer6Points" is announced only on a reported change.
                If ChangePropertyValue(ItemModel.Answer6Points, Value, propertyName:="Answer6Points") Then RaisePropertyChanged("Answer6Points")
                ' Runs on every assignment while ItemModel is set.
                PropertyModified(Of Byte)("Answer6Points", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer6Points_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The user label is tried first under "Answer6Points".
            If Not UserGetLabelDsc("Answer6Points", DisplayValue) Then
                ' Fallback text "Answer 6 Points" covers a missing entry.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer6Points", "Answer 6 Points")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer6Points_Visible() As Boolean
        '===================================================================================================
        Get
            ' Hide from user code is the usual way to hide these points.
            Select Case UserCodeCheckVisibility("Answer6Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every ViewMode returns True here.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer6Points_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer6Points")
            ' A blank user tooltip falls back to "Answer6Points_ToolTip".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer6Points_ToolTip", "Enter Answer 6 Points")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer7",MaxLength:=512)>
    Public Property Answer7() As String
        '===================================================================================================
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer7 Value)"
            ' A loaded ItemModel supplies Answer7 even when it is Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Answer7
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' Reads the "Answer7" column only while ItemModel is Nothing.
                Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer7")
            Else
                ' Nothing when no source exists.
                Return Nothing
            End If
        End Get
        Set
            ' Same null guard as the other answers.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Captures the text before the change.
                Dim OldValue = ItemModel.Answer7
                ' For example, assigning "" over "Daily" raises PropertyChanged("Answer7") if a
                ' change is reported, and the field then hides in View mode.
                If ChangePropertyValue(ItemModel.Answer7, Value, propertyName:="Answer7") Then RaisePropertyChanged("Answer7")
                ' The prior text "Daily" is reported in that example.
                PropertyModified(Of String)("Answer7", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer7_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The user label is tried first under "Answer7".
            If Not UserGetLabelDsc("Answer7", DisplayValue) Then
                ' Fallback text "Answer 7" covers a missing entry.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer7", "Answer 7")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer7_Visible() As Boolean
        '===================================================================================================
        Get
            ' User code is asked about "Answer7" on each read.
            Select Case UserCodeCheckVisibility("Answer7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CardViewModeEnum.View
                            ' Hidden in View mode when empty or unset.
                            If Answer7 = "" Then Return False Else Return True
                        ' Edit modes show the field regardless of its text.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide it.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer7_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer7")
            ' A blank user tooltip falls back to "Answer7_ToolTip".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer7_ToolTip", "Enter Answer 7")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer7Points")>
    Public Property Answer7Points() As Byte
        '===================================================================================================
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' ItemModel's points are returned when it is loaded, even 0.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Answer7Points
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' The "Answer7Points" column is read as a Byte without ItemModel.
                Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer7Points")
            Else
                ' Nothing becomes 0 here.
                Return Nothing
            End If
        End Get
        Set
            ' Same rules as Answer1Points.
            If ItemModel IsNot Nothing Then
                ' Captures the earlier points for PropertyModified.
                Dim OldValue = ItemModel.Answer7Points
                ' Raises PropertyChanged only on a reported change.
                If ChangePropertyValue(ItemModel.Answer7Points, Value, propertyName:="Answer7Points") Then RaisePropertyChanged("Answer7Points")
                ' Called even when the same points are assigned again.
                PropertyModified(Of Byte)("Answer7Points", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer7Points_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The user label is tried first under "Answer7Points".
            If Not UserGetLabelDsc("Answer7Points", DisplayValue) Then
                ' Fallback text "Answer 7 Points" covers a missing entry.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer7Points", "Answer 7 Points")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer7Points_Visible() As Boolean
        '===================================================================================================
        Get
            ' Only Hide, or an unrecognised value, gives False.
            Select Case UserCodeCheckVisibility("Answer7Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every ViewMode returns True.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer7Points_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer7Points")
            ' A blank user tooltip falls back to "Answer7Points_ToolTip".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer7Points_ToolTip", "Enter Answer 7 Points")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer8",MaxLength:=512)>
    Public Property Answer8() As String
        '===================================================================================================
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer8 Value)"
            ' A loaded ItemModel supplies Answer8 even when it is Nothing.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Answer8
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' Reads the "Answer8" column only while ItemModel is Nothing.
                Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer8")
            Else
                ' Nothing when neither source exists.
                Return Nothing
            End If
        End Get
        Set
            ' The last answer slot has the same null guard. There is no ninth slot, and the model
            ' copy in UpdateLKDataAsync lists exactly these eight.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Captures the eighth answer before it changes.
                Dim OldValue = ItemModel.Answer8
                ' "Answer8" is announced only when ChangePropertyValue reports a change.
                If ChangePropertyValue(ItemModel.Answer8, Value, propertyName:="Answer8") Then RaisePropertyChanged("Answer8")
                ' Reports the captured text on every non-null assignment.
                PropertyModified(Of String)("Answer8", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer8_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The user label is tried first under "Answer8".
            If Not UserGetLabelDsc("Answer8", DisplayValue) Then
                ' Fallback text "Answer 8" covers a missing entry.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer8", "Answer 8")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer8_Visible() As Boolean
        '===================================================================================================
        Get
            ' User code is asked about "Answer8" on each read.
            Select Case UserCodeCheckVisibility("Answer8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CardViewModeEnum.View
                            ' Hidden in View mode when empty or unset.
                            If Answer8 = "" Then Return False Else Return True
                        ' Edit modes always show the last answer.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide it.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer8_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer8")
            ' A blank user tooltip falls back to "Answer8_ToolTip", then to "Enter Answer 8".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer8_ToolTip", "Enter Answer 8")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","Answer8Points")>
    Public Property Answer8Points() As Byte
        '===================================================================================================
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' ItemModel's points are used when it is loaded, even 0.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Answer8Points
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' The "Answer8Points" column is read as a Byte without ItemModel.
                Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer8Points")
            Else
                ' Nothing becomes 0 through the Byte return type.
                Return Nothing
            End If
        End Get
        Set
            ' The last points slot, copied with the others in UpdateLKDataAsync.
            If ItemModel IsNot Nothing Then
                ' Captures the earlier points, for example 7 when 7 becomes 8.
                Dim OldValue = ItemModel.Answer8Points
                If ChangePropertyValue(ItemModel.Answer8Points, Value, propertyName:="Answer8Points") Then RaisePropertyChanged("Answer8Points")
                ' Runs whether or not the value changed.
                PropertyModified(Of Byte)("Answer8Points", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer8Points_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The user label is tried first under "Answer8Points".
            If Not UserGetLabelDsc("Answer8Points", DisplayValue) Then
                ' Fallback text "Answer 8 Points" covers a missing entry.
                DisplayValue = XperiosLanguage.GetLanguageString("Answer8Points", "Answer 8 Points")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property Answer8Points_Visible() As Boolean
        '===================================================================================================
        Get
            ' Only Hide, or an unrecognised value, hides these points.
            Select Case UserCodeCheckVisibility("Answer8Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every ViewMode returns True.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property Answer8Points_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("Answer8Points")
            ' A blank user tooltip falls back to "Answer8Points_ToolTip".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("Answer8Points_ToolTip", "Enter Answer 8 Points")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","QuestionExplanation",MaxLength:=4000)>
    Public Property QuestionExplanation() As String
        '===================================================================================================
        Get
            ' Design mode returns a fixed placeholder before any model is read.
            If Bootstrapper.IsDesignMode Then Return "(QuestionExplanation Value)"
            If ItemModel IsNot Nothing Then
                ' A loaded ItemModel supplies the explanation even when it is Nothing.
                Return ItemModel.QuestionExplanation
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' Reads the "QuestionExplanation" column from the lookup row only while ItemModel
                ' is Nothing.
                Return LKVisionObservationQuestionViewModel.GetValue(Of String)("QuestionExplanation")
            Else
                ' No source gives Nothing, which QuestionExplanation_Visible counts as empty in
                ' View mode.
                Return Nothing
            End If
        End Get
        Set
            ' Same null guard as the answers. The 4000-character MaxLength on the attribute is not
            ' enforced by this setter.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Captures the explanation before the change for PropertyModified.
                Dim OldValue = ItemModel.QuestionExplanation
                ' Only "QuestionExplanation" is named in the notification.
                If ChangePropertyValue(ItemModel.QuestionExplanation, Value, propertyName:="QuestionExplanation") Then RaisePropertyChanged("QuestionExplanation")
                ' Runs for each non-null assignment while ItemModel is set.
                PropertyModified(Of String)("QuestionExplanation", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property QuestionExplanation_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The user label is tried first under "QuestionExplanation".
            If Not UserGetLabelDsc("QuestionExplanation", DisplayValue) Then
                ' Fallback text "Question Explanation" covers a missing entry.
                DisplayValue = XperiosLanguage.GetLanguageString("QuestionExplanation", "Question Explanation")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property QuestionExplanation_Visible() As Boolean
        '===================================================================================================
        Get
            ' User code is asked about "QuestionExplanation" on each read.
            Select Case UserCodeCheckVisibility("QuestionExplanation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CardViewModeEnum.View
                            ' A long explanation shows in every mode. Only an empty or unset one
                            ' is hidden, and only in View mode.
                            If QuestionExplanation = "" Then Return False Else Return True
                        ' Edit modes always show the explanation, empty or not.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide it.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property QuestionExplanation_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("QuestionExplanation")
            ' A blank user tooltip falls back to "QuestionExplanation_ToolTip".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("QuestionExplanation_ToolTip", "Enter Question Explanation")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","VisionObservationCategory")>
    Public Property VisionObservationCategory() As Guid
        '===================================================================================================
        Get
            ' In design mode a fixed Guid is parsed from text on each read, and no model is
            ' touched.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' A loaded ItemModel supplies the category key.
                Return ItemModel.VisionObservationCategory
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' Without ItemModel, the lookup row's "VisionObservationCategory" column is read
                ' as a Guid.
                Return LKVisionObservationQuestionViewModel.GetValue(Of Guid)("VisionObservationCategory")
            Else
                ' Return Nothing in a Guid property yields the type's default value rather than a
                ' null reference.
                Return Nothing
            End If
        End Get
        Set
            If ItemModel IsNot Nothing Then
                ' The earlier key is captured for PropertyModified before it is replaced.
                Dim OldValue = ItemModel.VisionObservationCategory
                ' A category change also notifies
                ' VisionObservationCategory_VisionObservationCategoryLK. This setter does not
                ' assign that property's field, so bindings re-read whatever it already holds.
                If ChangePropertyValue(ItemModel.VisionObservationCategory, Value, propertyName:="VisionObservationCategory") Then RaisePropertyChanged("VisionObservationCategory") : RaisePropertyChanged("VisionObservationCategory_VisionObservationCategoryLK")
                ' Reports the prior key whether or not a change was reported.
                PropertyModified(Of Guid)("VisionObservationCategory", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The user label is tried first under "VisionObservationCategory".
            If Not UserGetLabelDsc("VisionObservationCategory", DisplayValue) Then
                ' Fallback text "Vision Observation Category" covers a missing entry.
                DisplayValue = XperiosLanguage.GetLanguageString("VisionObservationCategory", "Vision Observation Category")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_Visible() As Boolean
        '===================================================================================================
        Get
            ' Unlike the text fields, the category key has no View-mode emptiness test. Only user
            ' code hides it in the normal path.
            Select Case UserCodeCheckVisibility("VisionObservationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every ViewMode returns True.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("VisionObservationCategory")
            ' A blank user tooltip falls back to "VisionObservationCategory_ToolTip".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("VisionObservationCategory_ToolTip", "Enter Vision Observation Category")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","VisionObservationQuestion")>
    Public Property VisionObservationQuestion() As Guid
        '===================================================================================================
        Get
            ' Design mode returns a fixed parsed Guid, as for the category key.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' A loaded ItemModel supplies the record's own key.
                Return ItemModel.VisionObservationQuestion
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' The lookup row stores the key under "ID", not under this property's name. All
                ' other fields use their own names as keys.
                Return LKVisionObservationQuestionViewModel.GetValue(Of Guid)("ID")
            Else
                ' With neither source the Guid type's default value is returned.
                Return Nothing
            End If
        End Get
        Set
            ' SetRecordID also lands here. With no ItemModel the key is dropped without any error.
            If ItemModel IsNot Nothing Then
                ' Captures the earlier key for PropertyModified.
                Dim OldValue = ItemModel.VisionObservationQuestion
                ' Only "VisionObservationQuestion" is announced. The ID used by GetItemAsync is a
                ' separate member and is not changed here.
                If ChangePropertyValue(ItemModel.VisionObservationQuestion, Value, propertyName:="VisionObservationQuestion") Then RaisePropertyChanged("VisionObservationQuestion")
                ' Reports the prior key whether or not it changed.
                PropertyModified(Of Guid)("VisionObservationQuestion", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationQuestion_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The user label is tried first under "VisionObservationQuestion".
            If Not UserGetLabelDsc("VisionObservationQuestion", DisplayValue) Then
                ' Fallback text "Vision Observation Question" covers a missing entry.
                DisplayValue = XperiosLanguage.GetLanguageString("VisionObservationQuestion", "Vision Observation Question")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property VisionObservationQuestion_Visible() As Boolean
        '===================================================================================================
        Get
            ' Only user code can hide the key field in the normal path.
            Select Case UserCodeCheckVisibility("VisionObservationQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every ViewMode returns True.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationQuestion_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("VisionObservationQuestion")
            ' A blank user tooltip falls back to "VisionObservationQuestion_ToolTip".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("VisionObservationQuestion_ToolTip", "Enter Vision Observation Question")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","VisionObservationQuestionDsc",MaxLength:=512)>
    Public Property VisionObservationQuestionDsc() As String
        '===================================================================================================
        Get
            ' Design mode returns the placeholder, which DisplayName also shows in the designer
            ' when no user or lookup name applies.
            If Bootstrapper.IsDesignMode Then Return "(VisionObservationQuestionDsc Value)"
            If ItemModel IsNot Nothing Then
                ' A loaded ItemModel supplies the question text even when it is Nothing.
                Return ItemModel.VisionObservationQuestionDsc
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' Reads the "VisionObservationQuestionDsc" column only while ItemModel is Nothing.
                Return LKVisionObservationQuestionViewModel.GetValue(Of String)("VisionObservationQuestionDsc")
            Else
                ' Nothing here leads DisplayName to treat the text as "".
                Return Nothing
            End If
        End Get
        Set
            ' This text also feeds DisplayName, so changing it changes the card title when no
            ' user-code or lookup name applies.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Captures the question text before it changes.
                Dim OldValue = ItemModel.VisionObservationQuestionDsc
                ' Only "VisionObservationQuestionDsc" is named here. DisplayName and AbbrvDsc,
                ' which can derive from this text, are not named in this notification.
                If ChangePropertyValue(ItemModel.VisionObservationQuestionDsc, Value, propertyName:="VisionObservationQuestionDsc") Then RaisePropertyChanged("VisionObservationQuestionDsc")
                ' Reports the prior text on every accepted assignment.
                PropertyModified(Of String)("VisionObservationQuestionDsc", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationQuestionDsc_Label() As String
        '===================================================================================================
        Get
            ' Starting at "" means a True result from UserGetLabelDsc that writes nothing gives an
            ' empty label.
            Dim DisplayValue As String = ""
            If Not UserGetLabelDsc("VisionObservationQuestionDsc", DisplayValue) Then
                ' The fallback text matches the VisionObservationQuestion label, but the language
                ' keys differ, so each can be translated separately.
                DisplayValue = XperiosLanguage.GetLanguageString("VisionObservationQuestionDsc", "Vision Observation Question")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property VisionObservationQuestionDsc_Visible() As Boolean
        '===================================================================================================
        Get
            ' User code is asked about "VisionObservationQuestionDsc" on each read.
            Select Case UserCodeCheckVisibility("VisionObservationQuestionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CardViewModeEnum.View
                            ' In View mode an empty question hides this field, while DisplayName
                            ' may still show a title from other sources.
                            If VisionObservationQuestionDsc = "" Then Return False Else Return True
                        ' Edit modes show the question text even when empty.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide it.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationQuestionDsc_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("VisionObservationQuestionDsc")
            ' A blank user tooltip falls back to "VisionObservationQuestionDsc_ToolTip".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("VisionObservationQuestionDsc_ToolTip", "Enter Vision Observation Question")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationQuestion","VisionObservationQuestionNo")>
    Public Property VisionObservationQuestionNo() As Byte
        '===================================================================================================
        Get
            ' Design mode returns question number 1.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                ' A loaded ItemModel supplies the number, even 0.
                Return ItemModel.VisionObservationQuestionNo
            ElseIf LKVisionObservationQuestionViewModel IsNot Nothing Then
                ' The "VisionObservationQuestionNo" column is read as a Byte without ItemModel.
                Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("VisionObservationQuestionNo")
            Else
                ' Nothing becomes 0 through the Byte return type.
                Return Nothing
            End If
        End Get
        Set
            If ItemModel IsNot Nothing Then
                ' Captures the earlier number, for example 4 when it becomes 5.
                Dim OldValue = ItemModel.VisionObservationQuestionNo
                ' The question number is limited to 0–255 by Byte, and a missing model or lookup
                ' reads as 0.
                If ChangePropertyValue(ItemModel.VisionObservationQuestionNo, Value, propertyName:="VisionObservationQuestionNo") Then RaisePropertyChanged("VisionObservationQuestionNo")
                ' Reports the prior number whether or not it changed.
                PropertyModified(Of Byte)("VisionObservationQuestionNo", OldValue, True)
            End If
        End Set
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationQuestionNo_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' The user label is tried first under "VisionObservationQuestionNo".
            If Not UserGetLabelDsc("VisionObservationQuestionNo", DisplayValue) Then
                ' Fallback text "Vision Observation Question No" covers a missing entry.
                DisplayValue = XperiosLanguage.GetLanguageString("VisionObservationQuestionNo", "Vision Observation Question No")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property VisionObservationQuestionNo_Visible() As Boolean
        '===================================================================================================
        Get
            ' Hide from user code wins in every mode.
            Select Case UserCodeCheckVisibility("VisionObservationQuestionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The number always shows when user code gives no decision, including 0.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide the number.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationQuestionNo_ToolTip() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = UserDefinedToolTip("VisionObservationQuestionNo")
            ' A blank user tooltip falls back to "VisionObservationQuestionNo_ToolTip".
            If DisplayValue = "" Then DisplayValue = XperiosLanguage.GetLanguageString("VisionObservationQuestionNo_ToolTip", "Enter Vision Observation Question No")
            Return DisplayValue
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property AbbrvDsc() As String
        '===================================================================================================
        Get
            ' In the designer the placeholder "AB" is returned before any user code runs.
            If Bootstrapper.IsDesignMode Then Return "AB"
            ' Order of sources: user code, then the lookup's AbbrvDsc, then an abbreviation built
            ' from DisplayName. The lookup is used only when LKViewModel exists.
            Dim Abbrv As String = GetAbbrv()
            ' Nothing and "" from GetAbbrv both count as no user value, because VB's = treats them
            ' alike.
            If Abbrv = "" Then
                ' The choice between the two fallbacks depends only on whether LKViewModel is set.
                If LKViewModel Is Nothing Then
                    ' GetAbbreviation receives DisplayName, so the letters come from whatever
                    ' DisplayName settles on: user text, the question text, or "Adding New Record"
                    ' for a new empty record.
                    Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    ' With a lookup row present, its AbbrvDsc is used as it stands, even when
                    ' empty. DisplayName is not consulted then.
                    Abbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return Abbrv
        End Get
    End Property
    '===================================================================================================
    Public Overrides ReadOnly Property DisplayName() As String
        '===================================================================================================
        Get
            ' Order of sources: user code, then the lookup's DisplayName, then the question text.
            Dim DisplayText As String = GetDisplayName()
            ' Nothing or "" from GetDisplayName moves on to the fallbacks.
            If DisplayText = "" Then
                ' As in AbbrvDsc, LKViewModel alone decides between the lookup name and the
                ' question text.
                If LKViewModel Is Nothing Then
                    ' Nothing is turned into "" so the emptiness test below sees plain text.
                    DisplayText = If(VisionObservationQuestionDsc Is Nothing, "", VisionObservationQuestionDsc)
                    ' A new record with no question text shows "Adding New Record". A saved record
                    ' with no text shows an empty name.
                    If DisplayText = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then DisplayText = "Adding New Record"
                Else
                    ' With a lookup row present, its DisplayName is used as it stands. The
                    ' question text and "Adding New Record" are not consulted.
                    DisplayText = LKViewModel.DisplayName
                End If
            End If
            ' Example: no user name, no lookup row, question text "Is the sign legible?" returns
            ' that text. With no text on an added record the result is "Adding New Record".
            Return DisplayText
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property LKVisionObservationQuestionViewModel() As LKVisionObservationQuestionViewModel
        '===================================================================================================
        Get
            ' CType raises InvalidCastException if LKViewModel holds another lookup type. Nothing
            ' passes through as Nothing, which every field getter checks before reading.
            Return CType(LKViewModel, LKVisionObservationQuestionViewModel)
        End Get
    End Property

    '===================================================================================================
    Private Property ParentExtractViewModel() As VisionObservationQuestionViewModel
        '===================================================================================================
        Get
            ' Holds whatever SetParentExtractViewModel last assigned, or Nothing before that.
            Return m_ParentExtractViewModel
        End Get
        Set(ByVal value As VisionObservationQuestionViewModel)
            m_ParentExtractViewModel = value
        End Set
    End Property
    ''' <summary>
    ''' Set only through SetParentExtractViewModel. That assignment converts from
    ''' IRecordCardBaseViewModel at run time, so a parent of another type raises
    ''' InvalidCastException.
    ''' </summary>
    Private m_ParentExtractViewModel As VisionObservationQuestionViewModel

    '===================================================================================================
    Public Sub New()
        '===================================================================================================
        MyBase.New()
    End Sub
    '===================================================================================================
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        '===================================================================================================
        SetRootViewModel(RootViewModel)
        ' Root, parent and the complex flag are all assigned before InitialiseViewModel, which
        ' stays the last call.
        Me.ParentViewModel = ParentViewModel
        ' ComplexViewModel defaults to True when the caller omits it.
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()
    End Sub

    '===================================================================================================
    Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)
        '===================================================================================================
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    '===================================================================================================
    Protected Overrides Sub ClearDependencyLists()
        '===================================================================================================
    End Sub

    '===================================================================================================
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        '===================================================================================================
        Me.VisionObservationQuestion = ID
    End Sub

    '===================================================================================================
    Public Property VisionObservationCategoryLK() As List(Of LKVisionObservationCategoryViewModel)
        '===================================================================================================
        Get
            ' Nothing until LoadLookupsAsync assigns a list.
            Return m_VisionObservationCategoryLK
        End Get
        Set(ByVal value As List(Of LKVisionObservationCategoryViewModel))
            ' Assigning here raises no PropertyChanged, so bindings to
            ' AvailableVisionObservationCategoryLK see the change only when LoadLookupsAsync
            ' raises it.
            m_VisionObservationCategoryLK = value
        End Set
    End Property
    ''' <summary>
    ''' Full category lookup list, filled by LoadLookupsAsync. Bind pickers to
    ''' AvailableVisionObservationCategoryLK, which applies FilterLookup. Setting this property
    ''' raises no notification.
    ''' </summary>
    Private m_VisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)

    '===================================================================================================
    Public ReadOnly Property AvailableVisionObservationCategoryLK() As List(Of LKVisionObservationCategoryViewModel)
        '===================================================================================================
        Get
            ' Returns Nothing until LoadLookupsAsync has assigned the list. After that the list is
            ' filtered through FilterLookup on the VisionObservationCategory field.
            If VisionObservationCategoryLK Is Nothing Then Return Nothing Else Return FilterLookup(Of LKVisionObservationCategoryViewModel)("VisionObservationCategory", VisionObservationCategoryLK)
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationCategory","VisionObservationCategoryDsc",MaxLength:=100)>
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryDsc() As String
        '===================================================================================================
        Get
            ' Design mode returns placeholder text before the category row is read.
            If Bootstrapper.IsDesignMode Then Return "(VisionObservationCategoryDsc Value)"
            ' Every category-derived value reads this lookup row. While it is unset, strings
            ' return Nothing and Byte values return 0.
            Dim LKModel = VisionObservationCategory_VisionObservationCategoryLK
            ' A missing category row gives Nothing rather than an error.
            If LKModel Is Nothing Then Return Nothing
            ' The description comes from the category row, so it follows that row's value, not
            ' ItemModel.
            Return LKModel.VisionObservationCategoryDsc
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryDsc_Label() As String
        '===================================================================================================
        Get
            ' Starting at "" means a True result from UserGetLabelDsc that writes nothing gives an
            ' empty label.
            Dim DisplayValue As String = ""
            If Not UserGetLabelDsc("VisionObservationCategory_VisionObservationCategoryDsc", DisplayValue) Then
                ' The user-label key carries the VisionObservationCategory_ prefix, but the
                ' language fallback uses the bare column name as its key.
                DisplayValue = XperiosLanguage.GetLanguageString("VisionObservationCategoryDsc", "Vision Observation Category")
            End If
            ' Returned as produced by user code or the language lookup.
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryDsc_Visible() As Boolean
        '===================================================================================================
        Get
            ' The prefixed key "VisionObservationCategory_VisionObservationCategoryDsc" is the one
            ' user code sees.
            Select Case UserCodeCheckVisibility("VisionObservationCategory_VisionObservationCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CardViewModeEnum.View
                            ' VB's = treats Nothing as equal to "", so a missing lookup hides this
                            ' field in View mode.
                            If VisionObservationCategory_VisionObservationCategoryDsc = "" Then Return False Else Return True
                        ' Edit modes show the category description even when the row is missing.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide it.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationCategory","VisionObservationCategoryNo")>
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryNo() As Byte
        '===================================================================================================
        Get
            ' Design mode returns 1 without reading the category row.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The category row is fetched once into a local and then read.
            Dim LKModel = VisionObservationCategory_VisionObservationCategoryLK
            ' Return Nothing in a Byte property yields 0, so a missing lookup looks the same as a
            ' category numbered 0.
            If LKModel Is Nothing Then Return Nothing
            ' Returns the category row's own number.
            Return LKModel.VisionObservationCategoryNo
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryNo_Label() As String
        '===================================================================================================
        Get
            ' User code sees the prefixed key for this label.
            Dim DisplayValue As String = ""
            If Not UserGetLabelDsc("VisionObservationCategory_VisionObservationCategoryNo", DisplayValue) Then
                ' The language fallback uses the bare key "VisionObservationCategoryNo", with
                ' "Vision Observation Category No" as its text.
                DisplayValue = XperiosLanguage.GetLanguageString("VisionObservationCategoryNo", "Vision Observation Category No")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryNo_Visible() As Boolean
        '===================================================================================================
        Get
            ' Only user code can hide the category number in the normal path.
            Select Case UserCodeCheckVisibility("VisionObservationCategory_VisionObservationCategoryNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every ViewMode returns True, even when a missing row makes the number
                        ' read 0.
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide it.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationCategory","CategoryExplanation",MaxLength:=4000)>
    Public ReadOnly Property VisionObservationCategory_CategoryExplanation() As String
        '===================================================================================================
        Get
            ' Design mode returns placeholder text.
            If Bootstrapper.IsDesignMode Then Return "(CategoryExplanation Value)"
            ' Reads the category row once into a local.
            Dim LKModel = VisionObservationCategory_VisionObservationCategoryLK
            ' A missing row gives Nothing, which the View-mode test below counts as empty.
            If LKModel Is Nothing Then Return Nothing
            ' The explanation belongs to the category, not to this question, so editing
            ' QuestionExplanation does not change it.
            Return LKModel.CategoryExplanation
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_CategoryExplanation_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' User code sees the prefixed key "VisionObservationCategory_CategoryExplanation".
            If Not UserGetLabelDsc("VisionObservationCategory_CategoryExplanation", DisplayValue) Then
                ' The language fallback uses the bare key "CategoryExplanation".
                DisplayValue = XperiosLanguage.GetLanguageString("CategoryExplanation", "Category Explanation")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_CategoryExplanation_Visible() As Boolean
        '===================================================================================================
        Get
            ' User code is asked about the prefixed key on each read.
            Select Case UserCodeCheckVisibility("VisionObservationCategory_CategoryExplanation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.CardViewModeEnum.View
                            ' As with the category description, a missing lookup hides the
                            ' explanation in View mode. Other modes always show it.
                            If VisionObservationCategory_CategoryExplanation = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                ' Unrecognised enum values hide the explanation.
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationCategory","NoOfQuestions")>
    Public ReadOnly Property VisionObservationCategory_NoOfQuestions() As Byte
        '===================================================================================================
        Get
            ' Design mode returns 1 without reading the row.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Reads the category row once into a local.
            Dim LKModel = VisionObservationCategory_VisionObservationCategoryLK
            ' The category's question count comes from the lookup row. It reads 0 when the row is
            ' missing.
            If LKModel Is Nothing Then Return Nothing
            ' The count is the category row's own value. It is not computed from questions loaded
            ' here.
            Return LKModel.NoOfQuestions
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_NoOfQuestions_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' User code sees the prefixed key "VisionObservationCategory_NoOfQuestions".
            If Not UserGetLabelDsc("VisionObservationCategory_NoOfQuestions", DisplayValue) Then
                ' The language fallback uses the bare key "NoOfQuestions".
                DisplayValue = XperiosLanguage.GetLanguageString("NoOfQuestions", "No Of Questions")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_NoOfQuestions_Visible() As Boolean
        '===================================================================================================
        Get
            ' Only user code can hide the count in the normal path.
            Select Case UserCodeCheckVisibility("VisionObservationCategory_NoOfQuestions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every ViewMode returns True, including when the count reads 0.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    <VSEditor("tblVisionObservationCategory","VisionObservationSection")>
    Public ReadOnly Property VisionObservationCategory_VisionObservationSection() As Guid
        '===================================================================================================
        Get
            ' Design mode returns a fixed parsed Guid.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads the category row once into a local.
            Dim LKModel = VisionObservationCategory_VisionObservationCategoryLK
            ' A missing row gives the Guid type's default value.
            If LKModel Is Nothing Then Return Nothing
            ' Returns the section key stored on the category row.
            Return LKModel.VisionObservationSection
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_VisionObservationSection_Label() As String
        '===================================================================================================
        Get
            Dim DisplayValue As String = ""
            ' User code sees the prefixed key
            ' "VisionObservationCategory_VisionObservationSection".
            If Not UserGetLabelDsc("VisionObservationCategory_VisionObservationSection", DisplayValue) Then
                ' The language fallback uses the bare key "VisionObservationSection".
                DisplayValue = XperiosLanguage.GetLanguageString("VisionObservationSection", "Vision Observation Section")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_VisionObservationSection_Visible() As Boolean
        '===================================================================================================
        Get
            ' Only user code can hide the section in the normal path.
            Select Case UserCodeCheckVisibility("VisionObservationCategory_VisionObservationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every ViewMode returns True.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_Archive_Label() As String
        '===================================================================================================
        Get
            ' The category Archive column has only a label and a visibility property here, and no
            ' value property.
            Dim DisplayValue As String = ""
            ' User code sees the prefixed key "VisionObservationCategory_Archive".
            If Not UserGetLabelDsc("VisionObservationCategory_Archive", DisplayValue) Then
                ' The bare key "Archive" is used for the language fallback, with "Archive" as its
                ' text.
                DisplayValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return DisplayValue
        End Get
    End Property

    '===================================================================================================
    Public ReadOnly Property VisionObservationCategory_Archive_Visible() As Boolean
        '===================================================================================================
        Get
            ' Only user code can hide this label in the normal path.
            Select Case UserCodeCheckVisibility("VisionObservationCategory_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Every ViewMode returns True.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "View Model Methods"

    '===================================================================================================
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        '===================================================================================================
        Me.ID = ID
        ' The key is stored first because the parameterless overload fetches by ID.
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    '===================================================================================================
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        '===================================================================================================
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, an empty ServerReplyContext is returned and ItemModel keeps
        ' its current value.
        If Await UpdateRequiredAsync Then
            ' Lookups load before the record is fetched, so the category list is in place when the
            ' item binds. The flag always ends True because LoadLookupsAsync always returns True.
            If Not LookupsLoaded Then LookupsLoaded = Await LoadLookupsAsync()
            ' BeforeGetItem runs after the lookups are in place and before the proxy call.
            BeforeGetItem()
            ' A new proxy is created for each fetch with the card's UseMaster setting.
            Dim VisionObservationQuestionProxy = New VisionObservationQuestionProxy(UseMaster:=UseMaster)
            ' The record is requested by the card's ID, which the other overload stores before
            ' calling this one.
            Dim GetResult = Await VisionObservationQuestionProxy.GetVisionObservationQuestionModelAsync(VisionObservationQuestion:=ID)
            ' Success here means the proxy call worked. It can still return no model, which is
            ' handled next.
            If GetResult.Success Then
                ' A successful call with no model becomes a failure with a not-found message.
                ' ItemModel keeps its previous value in that case.
                If GetResult.Model Is Nothing Then
                    ' ResultInformation is cleared and Success forced to False, so the caller sees
                    ' a plain failure carrying only the not-found message.
                    GetResult.ResultInformation = ""
                    GetResult.Success = False
                    ' The message embeds the requested ID, for example "VisionObservationQuestion
                    ' with ID <id> not found".
                    GetResult.ErrorContext = New ErrorContext(Message:=$"VisionObservationQuestion with ID {ID} not found")
                    ' Returned early, so neither LoadLinkedTablesAsync nor AfterGetItemAsync runs
                    ' for a missing record.
                    Return GetResult.ToServerReplyContext
                End If
                ' ItemModel is assigned before linked tables and the after-get hook run, so both
                ' see the new record.
                ItemModel = GetResult.Model
                ' In this class LoadLinkedTablesAsync returns an empty reply, and its result is
                ' not checked here.
                Await LoadLinkedTablesAsync()
                ' AfterGetItemAsync runs with ItemModel already set and before Modified is
                ' cleared.
                Await AfterGetItemAsync()
                ' Modified is cleared last, so values changed while loading or in the hook do not
                ' leave the new card flagged as modified.
                Modified = False
            End If

            ' On failure the proxy's own error context is passed back as it came.
            Return GetResult.ToServerReplyContext
        End If
        ' Returned when UpdateRequiredAsync reports no fetch is needed. Neither lookups nor the
        ' record are loaded then.
        Return New ServerReplyContext
    End Function

    '===================================================================================================
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        '===================================================================================================
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        ' An existing LKViewModel returns early above, so the lookup row is fetched at most once.
        ' After a failure it stays Nothing and the next call tries again.
        Dim GetResult As ServerLKModelReplyContext(Of LKVisionObservationQuestionModel)
        ' The proxy is disposed at End Using once the reply is in hand.
        Using VisionObservationQuestionProxy = New VisionObservationQuestionProxy(UseMaster:=UseMaster)
            ' The lookup row is requested by the card's ID, the same key GetItemAsync uses.
            GetResult = Await VisionObservationQuestionProxy.VisionObservationQuestionLookupItemAsync(VisionObservationQuestion:=ID)
        End Using
        ' On failure LKViewModel stays Nothing and LoadLookupsAsync is not called.
        If GetResult.Success Then
            ' The wrapper lets the field getters fall back to the lookup row while ItemModel is
            ' Nothing.
            LKViewModel = New LKVisionObservationQuestionViewModel With {.LKVisionObservationQuestionModel = GetResult.Model}
            ' Category lookups load too. The result is not needed because LoadLookupsAsync always
            ' returns True.
            Await LoadLookupsAsync()
        End If
        ' GetResult is returned as is, whether or not it succeeded.
        Return GetResult
    End Function

    '===================================================================================================
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        '===================================================================================================
        Return New ServerReplyContext
    End Function

    '===================================================================================================
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        '===================================================================================================
        Dim UpdateResult = Await BeforeUpdateProcessUserCodeAsync()
        ' A failing pre-process hook stops the save before any proxy exists. Its result goes back
        ' to the caller unchanged.
        If UpdateResult.Success = False Then Return UpdateResult

        ' The proxy stays open through UpdateLKDataAsync, which reuses it, and is disposed at End
        ' Using.
        Using VisionObservationQuestionProxy = New VisionObservationQuestionProxy(UseMaster:=UseMaster)
            ' An unchanged ItemModel sends nothing. UpdateResult then still holds the pre-process
            ' result, and the post-process hook below runs on it.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ' The pre-update hook runs only for a record that has something to send.
                UpdateResult = Await BeforeUpdateUserCodeAsync()
                ' Stage and progress each rise by one per record actually sent. For example, a
                ' single save moves them from 0 and 0 to 1 and 1.
                UpdateStages += 1
                ' ItemModel itself goes to the server here, unlike the sync step later, which
                ' receives a copy.
                UpdateResult = Await VisionObservationQuestionProxy.UpdateVisionObservationQuestionModelAsync(ItemModel)
                ' Progress rises whether or not the update succeeded, so stages and progress stay
                ' equal after the call.
                UpdateProgress += 1
                ' On a failed update the later steps are skipped, Modified keeps its value, and
                ' the failure result reaches the caller.
                If UpdateResult.Success Then
                    ' The after-update hook runs only after a successful server update, and its
                    ' result replaces the update result.
                    UpdateResult = Await AfterUpdateUserCodeAsync()
                    If UpdateResult.Success Then
                        ' Modified is cleared only after both the server update and the
                        ' after-update hook have succeeded.
                        Modified = False

                        ' Starts as Nothing, so UpdateLKDataAsync gets no collection unless the
                        ' check below finds one.
                        Dim VisionObservationQuestionLKVMC As LKVisionObservationQuestionViewModelCollection = Nothing
                        ' The shared lookup collection is synced only when the console's display
                        ' container holds one of this exact type. Otherwise Nothing is passed and
                        ' only the sync calls run.
                        If XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection IsNot Nothing AndAlso TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKVisionObservationQuestionViewModelCollection Then VisionObservationQuestionLKVMC = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKVisionObservationQuestionViewModelCollection)
                        ' Receives the still-open proxy, so the sync and lookup calls reuse the
                        ' same proxy as the update.
                        Await UpdateLKDataAsync(VisionObservationQuestionProxy:=VisionObservationQuestionProxy, LKVisionObservationQuestionViewModelCollection:=VisionObservationQuestionLKVMC)
                        ' The refresh follows the add, replace or remove done in
                        ' UpdateLKDataAsync, so the visible list reflects it.
                        If VisionObservationQuestionLKVMC IsNot Nothing Then VisionObservationQuestionLKVMC.RefreshLookupList()
                        ' LKViewModel is announced after the cached list has changed, so bindings
                        ' on it re-read.
                        RaisePropertyChanged("LKViewModel")

                        ' AcceptAllChanges comes after UpdateLKDataAsync, which branches on
                        ' WasAddedOrModified and WasDeleted. Keep that order when moving either
                        ' call.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
        End Using
        ' The post-process hook runs on any success, including a save where nothing needed
        ' sending.
        If UpdateResult.Success Then
            ' The post-process hook's result replaces the update result and becomes what the
            ' caller receives.
            UpdateResult = Await AfterUpdateProcessUserCodeAsync()
        End If
        ' On failure this is whichever step failed first: the pre-process hook, the server update
        ' or the after-update hook.
        Return UpdateResult
    End Function

    '===================================================================================================
    Public Async Function UpdateLKDataAsync(ByVal VisionObservationQuestionProxy As VisionObservationQuestionProxy, ByVal LKVisionObservationQuestionViewModelCollection As LKVisionObservationQuestionViewModelCollection) As Task
        '===================================================================================================
        If ItemModel.WasAddedOrModified Then
            ' Every persisted field is copied from the view-model getters into a new model, so the
            ' sync call never receives ItemModel itself. Add any new column here and in the
            ' overload below.
            Dim VisionObservationQuestionModel As VisionObservationQuestionModel = New VisionObservationQuestionModel With {.VisionObservationQuestion = Me.VisionObservationQuestion, .VisionObservationQuestionDsc = Me.VisionObservationQuestionDsc, .VisionObservationQuestionNo = Me.VisionObservationQuestionNo, .VisionObservationCategory = Me.VisionObservationCategory, .QuestionExplanation = Me.QuestionExplanation, .Answer1 = Me.Answer1, .Answer2 = Me.Answer2, .Answer3 = Me.Answer3, .Answer4 = Me.Answer4, .Answer5 = Me.Answer5, .Answer6 = Me.Answer6, .Answer7 = Me.Answer7, .Answer8 = Me.Answer8, .Answer1Points = Me.Answer1Points, .Answer2Points = Me.Answer2Points, .Answer3Points = Me.Answer3Points, .Answer4Points = Me.Answer4Points, .Answer5Points = Me.Answer5Points, .Answer6Points = Me.Answer6Points, .Answer7Points = Me.Answer7Points, .Answer8Points = Me.Answer8Points}
            ' Archive is set outside the initializer. Without this line the synced copy carries
            ' the model's default archive value.
            VisionObservationQuestionModel.Archive = Me.Archive
            ' The lookup refresh below runs whatever this sync call returns.
            Dim LKGetResult = Await VisionObservationQuestionProxy.UpdateVisionObservationQuestionToSyncAsync(RecordInSync:=True, VisionObservationQuestionModel:=VisionObservationQuestionModel)
            ' Without a collection only the sync update runs, and no cached lookup row is touched.
            If LKVisionObservationQuestionViewModelCollection IsNot Nothing Then
                ' The lookup row is read back from the server rather than built locally, so the
                ' cache holds what the lookup query returns for this key.
                Dim LKModelResult = Await VisionObservationQuestionProxy.VisionObservationQuestionLookupItemAsync(Me.VisionObservationQuestion)
                ' A failed lookup read, or one with no row, leaves the cached collection
                ' untouched.
                If LKModelResult.Success AndAlso LKModelResult.Model IsNot Nothing Then
                    ' Taken as the new model for the cached row object.
                    Dim LKModel = LKModelResult.Model
                    ' A new record is appended to VMLK and made current. An existing one has its
                    ' model swapped inside the cached row object, so bindings to that object stay
                    ' attached.
                    If ItemModel.WasAdded Then
                        ' The function ends when the collection has no backing list, leaving
                        ' nothing appended.
                        If LKVisionObservationQuestionViewModelCollection.VMLK Is Nothing Then Exit Function
                        ' A new row object wraps the server's lookup model for the added record.
                        Dim LKViewModel = New LKVisionObservationQuestionViewModel With {.LKVisionObservationQuestionModel = LKModel}
                        ' Appended to the end of VMLK. Ordering is left to RefreshLookupList,
                        ' which SaveDataAsync calls after this.
                        LKVisionObservationQuestionViewModelCollection.VMLK.Add(LKViewModel)
                        ' The new row becomes the collection's current item.
                        Await LKVisionObservationQuestionViewModelCollection.SetCurrentLKViewModelAsync(LKViewModel)
                    Else
                        ' The collection was already checked for Nothing above, so only VMLK needs
                        ' testing here.
                        If LKVisionObservationQuestionViewModelCollection IsNot Nothing AndAlso LKVisionObservationQuestionViewModelCollection.VMLK IsNot Nothing Then
                            ' The first cached row with this key is updated. When none matches,
                            ' the function ends with the cache unchanged.
                            Dim LKViewModel As LKVisionObservationQuestionViewModel = (From LKRow In LKVisionObservationQuestionViewModelCollection.VMLK Where LKRow.ID = Me.VisionObservationQuestion).FirstOrDefault
                            ' No cached row with this key means nothing to replace.
                            If LKViewModel Is Nothing Then Exit Function
                            ' The model inside the existing row object is replaced, so views bound
                            ' to that object keep their binding.
                            LKViewModel.LKVisionObservationQuestionModel = LKModel
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' Filled only when a collection is passed.
            Dim LKViewModel As LKVisionObservationQuestionViewModel = Nothing
            ' Without a collection the cache is skipped and only the sync delete below runs.
            If LKVisionObservationQuestionViewModelCollection IsNot Nothing Then
                ' The deleted row is found by key and removed from VMLK, and the selection is
                ' moved, before the sync delete below is sent.
                LKViewModel = (From LKRow In LKVisionObservationQuestionViewModelCollection.VMLK Where LKRow.ID = Me.VisionObservationQuestion).FirstOrDefault
                Dim LKModel = LKViewModel.LKVisionObservationQuestionModel
                ' Removal goes through VMLK, and the filtered view is checked right after.
                LKVisionObservationQuestionViewModelCollection.VMLK.Remove(LKViewModel)
                ' If the filtered view is now empty the current row is cleared. Otherwise the
                ' selection is set to index -1.
                If LKVisionObservationQuestionViewModelCollection.VMFilteredLK.Count = 0 Then
                    ' With no rows left in the filtered view, the current item is cleared.
                    Await LKVisionObservationQuestionViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    ' Otherwise the selection index is set to -1.
                    Await LKVisionObservationQuestionViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The sync delete goes out after the cached list has changed. It is keyed by this
            ' record's VisionObservationQuestion value, and its result is held but not inspected.
            Dim LKGetResult = Await VisionObservationQuestionProxy.DeleteVisionObservationQuestionToSyncAsync(RecordInSync:=True, VisionObservationQuestion:=Me.VisionObservationQuestion)
        End If
    End Function


    '===================================================================================================
    Public Async Function UpdateLKDataAsync(ByVal VisionObservationQuestionProxy As VisionObservationQuestionProxy) As Task
        '===================================================================================================
        If ItemModel.WasAddedOrModified Then
            ' Same field copy and sync calls as the overload above, for callers with no lookup
            ' collection. No cached row is added, replaced or removed.
            Dim VisionObservationQuestionModel As VisionObservationQuestionModel = New VisionObservationQuestionModel With {.VisionObservationQuestion = Me.VisionObservationQuestion, .VisionObservationQuestionDsc = Me.VisionObservationQuestionDsc, .VisionObservationQuestionNo = Me.VisionObservationQuestionNo, .VisionObservationCategory = Me.VisionObservationCategory, .QuestionExplanation = Me.QuestionExplanation, .Answer1 = Me.Answer1, .Answer2 = Me.Answer2, .Answer3 = Me.Answer3, .Answer4 = Me.Answer4, .Answer5 = Me.Answer5, .Answer6 = Me.Answer6, .Answer7 = Me.Answer7, .Answer8 = Me.Answer8, .Answer1Points = Me.Answer1Points, .Answer2Points = Me.Answer2Points, .Answer3Points = Me.Answer3Points, .Answer4Points = Me.Answer4Points, .Answer5Points = Me.Answer5Points, .Answer6Points = Me.Answer6Points, .Answer7Points = Me.Answer7Points, .Answer8Points = Me.Answer8Points}
            ' Archive is copied outside the initializer, as in the other overload.
            VisionObservationQuestionModel.Archive = Me.Archive
            ' The sync result is held but not inspected, and this overload touches no cached
            ' lookup rows.
            Dim LKGetResult = Await VisionObservationQuestionProxy.UpdateVisionObservationQuestionToSyncAsync(RecordInSync:=True, VisionObservationQuestionModel:=VisionObservationQuestionModel)
        ElseIf ItemModel.WasDeleted Then
            ' The delete is keyed by VisionObservationQuestion, and its result is not examined.
            Dim LKGetResult = Await VisionObservationQuestionProxy.DeleteVisionObservationQuestionToSyncAsync(RecordInSync:=True, VisionObservationQuestion:=Me.VisionObservationQuestion)
        End If
    End Function

    '===================================================================================================
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        '===================================================================================================
        If LookupsLoaded = False Then
            ' The flag is set before the first await, so a call made during the load skips the
            ' fetch. It also means a failed load is not retried by later calls.
            LookupsLoaded = True
            ' ConfigureAwait(False) means the rest of this method, including the list assignment
            ' and the change notifications, may continue on a thread-pool thread rather than the
            ' caller's context.
            Dim VisionObservationCategoryProxy = Await New VisionObservationCategoryProxy(UseMaster:=UseMaster).VisionObservationCategoryLookupAsync("").ConfigureAwait(False)
            ' The loop variable is declared ahead of the For Each that uses it.
            Dim VisionObservationCategorylkModel As LKVisionObservationCategoryModel
            ' Built fresh on each load, so a reload never appends to an earlier list.
            Dim VisionObservationCategoryLKVMList As New List(Of LKVisionObservationCategoryViewModel)
            ' A failed fetch still assigns an empty list rather than Nothing, so
            ' AvailableVisionObservationCategoryLK goes through FilterLookup instead of returning
            ' Nothing.
            If VisionObservationCategoryProxy.Success Then
                ' Each returned category model is wrapped in its own view model, in the order the
                ' proxy returned them.
                For Each VisionObservationCategorylkModel In VisionObservationCategoryProxy.ModelList
                    ' The wrapper exposes the model through LKVisionObservationCategoryModel, as
                    ' the question lookup does.
                    VisionObservationCategoryLKVMList.Add(New LKVisionObservationCategoryViewModel() With {.LKVisionObservationCategoryModel = VisionObservationCategorylkModel})
                Next
                ' Assigned only after the whole list is built, so readers never see a partly
                ' filled list.
                VisionObservationCategoryLK = VisionObservationCategoryLKVMList
            Else
                ' A failed fetch leaves an empty list. The failure itself is not stored or
                ' returned.
                VisionObservationCategoryLK = New List(Of LKVisionObservationCategoryViewModel)
            End If

            ' Raised after the list is assigned, so bound category pickers read the new list.
            RaisePropertyChanged("AvailableVisionObservationCategoryLK") : RaisePropertyChanged("VisionObservationCategory_DisplayName")
        End If
        ' This runs on every call, including calls where the lookups were already loaded.
        Await LoadLookupsCompletedAsync()
        ' Always True. A failed category fetch is not reported through this value.
        Return True
    End Function

#End Region
#End Region

End Class
