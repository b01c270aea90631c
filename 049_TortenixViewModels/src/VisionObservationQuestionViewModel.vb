' Presents one vision observation question record for editing: every column of a
' VisionObservationQuestionModel is exposed as a bindable property with its own label, visibility
' flag and tooltip, and each value is read from ItemModel first and from the
' LKVisionObservationQuestionViewModel second. GetItem loads the category list, fetches the model
' through VisionObservationQuestionProxy and refreshes every binding. Setters write into ItemModel
' and report the change. Save sends the model to the server, then UpdateLKData pushes a sync copy
' and patches the console's displayed collection. The category key is matched against
' VisionObservationCategoryLK, which LoadLookups fills once per instance and which SetLookupValues
' needs non-empty before a new record can start.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

''' <summary>
''' A record-card view model bound to VisionObservationQuestionModel. ItemModel holds the full
''' editable record once GetItem succeeds. LKViewModel holds a lighter
''' LKVisionObservationQuestionViewModel that GetLookupItem can fetch on its own. Every model
''' property getter tries design mode, then ItemModel, then the LKViewModel, so a card can show
''' values before or without the full record. Every setter writes only into ItemModel, so edits need
''' GetItem, or some other assignment of ItemModel, to have happened first.
''' </summary>
Public Class VisionObservationQuestionViewModel
Inherits RecordCardBaseViewModel(Of VisionObservationQuestionModel)

	'************************************************************************************************************
	'* Define View Model Properties
	'************************************************************************************************************

#Region " Property Definitions "
	'* Properties -- Data
	'*************************************************************************************************************

	#Region " Model Properties "

    ''' <summary>
    ''' Key of the record. The attribute ties it to the VisionObservationQuestion column of
    ''' tblVisionObservationQuestion. The getter has a fallback chain, but the setter dereferences
    ''' ItemModel directly, so writing the key needs a loaded model. SetRecordID and UpdateLKData
    ''' both go through this property.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "VisionObservationQuestion")>
    Public Property VisionObservationQuestion As Guid
        Get
            ' In design mode a fixed parsed Guid is returned so the designer has a value of the
            ' right type to bind to without any model present.
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.VisionObservationQuestion
            ' When only the LKViewModel is loaded, the key is read from its column named "ID", not
            ' from a column named after this property, so that column name must stay in step with
            ' the LK model.
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of Guid)("ID")
            ' Reached only when neither model is loaded. For a Guid property VB turns Nothing into
            ' the type's default value rather than a null reference.
            Return Nothing
        End Get
        Set(value As Guid)
            ' The old value is captured before ChangePropertyValue runs, because that call is the
            ' only place in this setter where the new value reaches ItemModel. PropertyModified
            ' needs the value as it was before the write.
            Dim PreviousValue As Guid = ItemModel.VisionObservationQuestion
            ' PropertyChanged is raised only when ChangePropertyValue returns True, so assigning
            ' the same value again does not refresh bindings.
            If ChangePropertyValue(ItemModel.VisionObservationQuestion, value, "VisionObservationQuestion") Then RaisePropertyChanged("VisionObservationQuestion")
            ' PropertyModified is called whether or not the value changed, and it gets the field
            ' name, the captured previous value and True. Every setter in this class follows this
            ' pattern.
            PropertyModified("VisionObservationQuestion", PreviousValue, True)
        End Set
    End Property
	''' <summary>
	''' Caption resolution shared by every _Label property: UserGetLabelDsc may fill LabelDsc
	''' through its ByRef argument and return True. When it returns False, GetTextString is asked
	''' for the text keyed by the field name, with the English default as the second argument.
	''' </summary>
	Public ReadOnly Property VisionObservationQuestion_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("VisionObservationQuestion", LabelDsc) = False Then
	             LabelDsc = GetTextString("VisionObservationQuestion", "Vision Observation Question")
			End If
	        Return LabelDsc
	    End Get
	End Property
	''' <summary>
	''' Visibility resolution shared by every _Visible property. UserCodeCheckVisibility decides
	''' first: Hidden gives False, Visible gives True, and any value outside the three named cases
	''' also gives False. Only Calculated defers to the view-mode test. For this key field the
	''' Calculated branch returns True in View mode and in every other mode.
	''' </summary>
	Public ReadOnly Property VisionObservationQuestion_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionObservationQuestion")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Tooltip resolution shared by every _ToolTip property: a user-defined tooltip wins, otherwise
	''' "Enter " plus the field name is shown. VB string equality treats Nothing as equal to "", so
	''' a Nothing result from UserDefinedToolTip also falls back to the default text.
	''' </summary>
	Public ReadOnly Property VisionObservationQuestion_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("VisionObservationQuestion")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter VisionObservationQuestion"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Text description of the question, limited to 512 characters by the VSEditor attribute.
    ''' DisplayName also uses it as the card title when no other name is supplied.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "VisionObservationQuestionDsc", MaxLength:=512)>
    Public Property VisionObservationQuestionDsc As String
        Get
            If isDesignMode Then Return "(VisionObservationQuestionDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.VisionObservationQuestionDsc
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of String)("VisionObservationQuestionDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored: ItemModel keeps its old text, no change notification
            ' is raised and PropertyModified is not called. To clear the field a caller must
            ' assign an empty string instead.
            If value Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.VisionObservationQuestionDsc
                If ChangePropertyValue(ItemModel.VisionObservationQuestionDsc, value, "VisionObservationQuestionDsc") Then RaisePropertyChanged("VisionObservationQuestionDsc")
                PropertyModified("VisionObservationQuestionDsc", PreviousValue, True)
            End If
        End Set
    End Property
	Public ReadOnly Property VisionObservationQuestionDsc_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("VisionObservationQuestionDsc", LabelDsc) = False Then
	             LabelDsc = GetTextString("VisionObservationQuestionDsc", "Vision Observation Question")
			End If
	        Return LabelDsc
	    End Get
	End Property
	''' <summary>
	''' Under Calculated visibility, View mode hides the description when it is empty or Nothing, so
	''' read-only cards do not show blank rows. Edit modes keep it visible so the user can fill it
	''' in.
	''' </summary>
	Public ReadOnly Property VisionObservationQuestionDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionObservationQuestionDsc")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							If VisionObservationQuestionDsc = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property VisionObservationQuestionDsc_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("VisionObservationQuestionDsc")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter VisionObservationQuestionDsc"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Number of the question as a Byte, so values range from 0 to 255. When no model is loaded the
    ''' final Return Nothing yields 0, and design mode shows 1.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "VisionObservationQuestionNo")>
    Public Property VisionObservationQuestionNo As Byte
        Get
            If isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.VisionObservationQuestionNo
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("VisionObservationQuestionNo")
            Return Nothing
        End Get
        Set(value As Byte)
            Dim PreviousValue As Byte = ItemModel.VisionObservationQuestionNo
            If ChangePropertyValue(ItemModel.VisionObservationQuestionNo, value, "VisionObservationQuestionNo") Then RaisePropertyChanged("VisionObservationQuestionNo")
            PropertyModified("VisionObservationQuestionNo", PreviousValue, True)
        End Set
    End Property
	Public ReadOnly Property VisionObservationQuestionNo_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("VisionObservationQuestionNo", LabelDsc) = False Then
	             LabelDsc = GetTextString("VisionObservationQuestionNo", "Vision Observation Question No")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property VisionObservationQuestionNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionObservationQuestionNo")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property VisionObservationQuestionNo_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("VisionObservationQuestionNo")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter VisionObservationQuestionNo"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Key of the parent category, matched against the ID of entries in
    ''' VisionObservationCategoryLK. Changing it alters which entry
    ''' VisionObservationCategory_VisionObservationCategoryLK resolves on its next read. All the
    ''' VisionObservationCategory_* projections below read through that resolved entry.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "VisionObservationCategory")>
    Public Property VisionObservationCategory As Guid
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.VisionObservationCategory
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of Guid)("VisionObservationCategory")
            Return Nothing
        End Get
        Set(value As Guid)
            ' Writing here needs ItemModel. SetLookupValues calls this setter to preselect a
            ' default category on a new record, and the
            ' VisionObservationCategory_VisionObservationCategoryLK setter calls it when a
            ' different category is picked.
            Dim PreviousValue As Guid = ItemModel.VisionObservationCategory
            If ChangePropertyValue(ItemModel.VisionObservationCategory, value, "VisionObservationCategory") Then RaisePropertyChanged("VisionObservationCategory")
            PropertyModified("VisionObservationCategory", PreviousValue, True)
        End Set
    End Property
	Public ReadOnly Property VisionObservationCategory_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("VisionObservationCategory", LabelDsc) = False Then
	             LabelDsc = GetTextString("VisionObservationCategory", "Vision Observation Category")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property VisionObservationCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("VisionObservationCategory")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property VisionObservationCategory_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("VisionObservationCategory")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter VisionObservationCategory"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Long explanatory text for the question, allowed up to 4000 characters by the VSEditor
    ''' attribute. Like the other string setters it ignores Nothing.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "QuestionExplanation", MaxLength:=4000)>
    Public Property QuestionExplanation As String
        Get
            If isDesignMode Then Return "(QuestionExplanation Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.QuestionExplanation
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of String)("QuestionExplanation")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.QuestionExplanation
                If ChangePropertyValue(ItemModel.QuestionExplanation, value, "QuestionExplanation") Then RaisePropertyChanged("QuestionExplanation")
                PropertyModified("QuestionExplanation", PreviousValue, True)
            End If
        End Set
    End Property
	Public ReadOnly Property QuestionExplanation_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("QuestionExplanation", LabelDsc) = False Then
	             LabelDsc = GetTextString("QuestionExplanation", "Question Explanation")
			End If
	        Return LabelDsc
	    End Get
	End Property
	''' <summary>
	''' Same Calculated rule as the description: in View mode an empty explanation is hidden, and in
	''' any other mode it stays visible for editing.
	''' </summary>
	Public ReadOnly Property QuestionExplanation_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("QuestionExplanation")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							If QuestionExplanation = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property QuestionExplanation_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("QuestionExplanation")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter QuestionExplanation"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' First of eight answer text slots, each limited to 512 characters. Each AnswerN is paired by
    ''' number with an AnswerNPoints Byte, and UpdateLKData copies all sixteen into the sync model.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer1", MaxLength:=512)>
    Public Property Answer1 As String
        Get
            If isDesignMode Then Return "(Answer1 Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Answer1
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer1")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment leaves the stored answer untouched. An empty string is the way
            ' to blank an answer slot.
            If value Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.Answer1
                If ChangePropertyValue(ItemModel.Answer1, value, "Answer1") Then RaisePropertyChanged("Answer1")
                PropertyModified("Answer1", PreviousValue, True)
            End If
        End Set
    End Property
	Public ReadOnly Property Answer1_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer1", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer1", "Answer 1")
			End If
	        Return LabelDsc
	    End Get
	End Property
	''' <summary>
	''' In View mode an empty Answer1 is hidden under Calculated visibility, so a question using
	''' fewer than eight answers shows only the filled slots.
	''' </summary>
	Public ReadOnly Property Answer1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer1")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							If Answer1 = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer1_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer1")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer1"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Second answer slot, with the same fallback getter, Nothing-ignoring setter and 512 character
    ''' limit as Answer1.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer2", MaxLength:=512)>
    Public Property Answer2 As String
        Get
            If isDesignMode Then Return "(Answer2 Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Answer2
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer2")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.Answer2
                If ChangePropertyValue(ItemModel.Answer2, value, "Answer2") Then RaisePropertyChanged("Answer2")
                PropertyModified("Answer2", PreviousValue, True)
            End If
        End Set
    End Property
	Public ReadOnly Property Answer2_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer2", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer2", "Answer 2")
			End If
	        Return LabelDsc
	    End Get
	End Property
	''' <summary>
	''' Hidden in View mode when empty under Calculated visibility, as for the other answer slots.
	''' </summary>
	Public ReadOnly Property Answer2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer2")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							If Answer2 = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer2_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer2")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer2"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Third answer slot. Its text pairs with Answer3Points by number.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer3", MaxLength:=512)>
    Public Property Answer3 As String
        Get
            If isDesignMode Then Return "(Answer3 Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Answer3
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer3")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.Answer3
                If ChangePropertyValue(ItemModel.Answer3, value, "Answer3") Then RaisePropertyChanged("Answer3")
                PropertyModified("Answer3", PreviousValue, True)
            End If
        End Set
    End Property
	Public ReadOnly Property Answer3_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer3", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer3", "Answer 3")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer3")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							If Answer3 = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer3_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer3")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer3"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Fourth answer slot. Its text pairs with Answer4Points by number.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer4", MaxLength:=512)>
    Public Property Answer4 As String
        Get
            If isDesignMode Then Return "(Answer4 Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Answer4
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer4")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.Answer4
                If ChangePropertyValue(ItemModel.Answer4, value, "Answer4") Then RaisePropertyChanged("Answer4")
                PropertyModified("Answer4", PreviousValue, True)
            End If
        End Set
    End Property
	Public ReadOnly Property Answer4_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer4", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer4", "Answer 4")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer4")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							If Answer4 = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer4_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer4")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer4"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Fifth answer slot. Its text pairs with Answer5Points by number.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer5", MaxLength:=512)>
    Public Property Answer5 As String
        Get
            If isDesignMode Then Return "(Answer5 Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Answer5
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer5")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.Answer5
                If ChangePropertyValue(ItemModel.Answer5, value, "Answer5") Then RaisePropertyChanged("Answer5")
                PropertyModified("Answer5", PreviousValue, True)
            End If
        End Set
    End Property
	Public ReadOnly Property Answer5_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer5", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer5", "Answer 5")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer5")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							If Answer5 = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer5_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer5")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer5"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Sixth answer slot. Its text pairs with Answer6Points by number.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer6", MaxLength:=512)>
    Public Property Answer6 As String
        Get
            If isDesignMode Then Return "(Answer6 Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Answer6
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer6")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.Answer6
                If ChangePropertyValue(ItemModel.Answer6, value, "Answer6") Then RaisePropertyChanged("Answer6")
                PropertyModified("Answer6", PreviousValue, True)
            End If
        End Set
    End Property
	Public ReadOnly Property Answer6_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer6", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer6", "Answer 6")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer6")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							If Answer6 = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer6_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer6")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer6"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Seventh answer slot. Its text pairs with Answer7Points by number.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer7", MaxLength:=512)>
    Public Property Answer7 As String
        Get
            If isDesignMode Then Return "(Answer7 Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Answer7
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer7")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.Answer7
                If ChangePropertyValue(ItemModel.Answer7, value, "Answer7") Then RaisePropertyChanged("Answer7")
                PropertyModified("Answer7", PreviousValue, True)
            End If
        End Set
    End Property
	Public ReadOnly Property Answer7_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer7", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer7", "Answer 7")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer7_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer7")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							If Answer7 = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer7_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer7")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer7"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Eighth and last answer slot. No further AnswerN property exists in this class.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer8", MaxLength:=512)>
    Public Property Answer8 As String
        Get
            If isDesignMode Then Return "(Answer8 Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Answer8
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of String)("Answer8")
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.Answer8
                If ChangePropertyValue(ItemModel.Answer8, value, "Answer8") Then RaisePropertyChanged("Answer8")
                PropertyModified("Answer8", PreviousValue, True)
            End If
        End Set
    End Property
	Public ReadOnly Property Answer8_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer8", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer8", "Answer 8")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer8_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer8")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							If Answer8 = "" Then Return False
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer8_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer8")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer8"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Points for Answer1, held as a Byte in the range 0 to 255. Unlike the string setters, the
    ''' Byte setter has no Nothing guard, since a Byte cannot be Nothing. Design mode shows 1.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer1Points")>
    Public Property Answer1Points As Byte
        Get
            If isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Answer1Points
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer1Points")
            ' With no model loaded this returns 0, because Nothing converts to the default Byte
            ' value.
            Return Nothing
        End Get
        Set(value As Byte)
            Dim PreviousValue As Byte = ItemModel.Answer1Points
            If ChangePropertyValue(ItemModel.Answer1Points, value, "Answer1Points") Then RaisePropertyChanged("Answer1Points")
            PropertyModified("Answer1Points", PreviousValue, True)
        End Set
    End Property
	Public ReadOnly Property Answer1Points_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer1Points", LabelDsc) = False Then
	             ' The default caption keeps "Points" joined to the number, giving "Answer
	             ' 1Points", unless a user label or a GetTextString entry replaces it.
	             LabelDsc = GetTextString("Answer1Points", "Answer 1Points")
			End If
	        Return LabelDsc
	    End Get
	End Property
	''' <summary>
	''' Under Calculated visibility the points field stays visible in every view mode, even when it
	''' is 0. The answer text fields, by contrast, hide when empty in View mode.
	''' </summary>
	Public ReadOnly Property Answer1Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer1Points")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer1Points_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer1Points")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer1Points"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Points paired with Answer2, with the same Byte range and zero fallback as Answer1Points.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer2Points")>
    Public Property Answer2Points As Byte
        Get
            If isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Answer2Points
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer2Points")
            Return Nothing
        End Get
        Set(value As Byte)
            Dim PreviousValue As Byte = ItemModel.Answer2Points
            If ChangePropertyValue(ItemModel.Answer2Points, value, "Answer2Points") Then RaisePropertyChanged("Answer2Points")
            PropertyModified("Answer2Points", PreviousValue, True)
        End Set
    End Property
	Public ReadOnly Property Answer2Points_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer2Points", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer2Points", "Answer 2Points")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer2Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer2Points")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer2Points_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer2Points")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer2Points"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Points paired with Answer3.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer3Points")>
    Public Property Answer3Points As Byte
        Get
            If isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Answer3Points
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer3Points")
            Return Nothing
        End Get
        Set(value As Byte)
            Dim PreviousValue As Byte = ItemModel.Answer3Points
            If ChangePropertyValue(ItemModel.Answer3Points, value, "Answer3Points") Then RaisePropertyChanged("Answer3Points")
            PropertyModified("Answer3Points", PreviousValue, True)
        End Set
    End Property
	Public ReadOnly Property Answer3Points_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer3Points", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer3Points", "Answer 3Points")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer3Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer3Points")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer3Points_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer3Points")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer3Points"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Points paired with Answer4.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer4Points")>
    Public Property Answer4Points As Byte
        Get
            If isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Answer4Points
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer4Points")
            Return Nothing
        End Get
        Set(value As Byte)
            Dim PreviousValue As Byte = ItemModel.Answer4Points
            If ChangePropertyValue(ItemModel.Answer4Points, value, "Answer4Points") Then RaisePropertyChanged("Answer4Points")
            PropertyModified("Answer4Points", PreviousValue, True)
        End Set
    End Property
	Public ReadOnly Property Answer4Points_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer4Points", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer4Points", "Answer 4Points")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer4Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer4Points")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer4Points_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer4Points")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer4Points"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Points paired with Answer5.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer5Points")>
    Public Property Answer5Points As Byte
        Get
            If isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Answer5Points
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer5Points")
            Return Nothing
        End Get
        Set(value As Byte)
            Dim PreviousValue As Byte = ItemModel.Answer5Points
            If ChangePropertyValue(ItemModel.Answer5Points, value, "Answer5Points") Then RaisePropertyChanged("Answer5Points")
            PropertyModified("Answer5Points", PreviousValue, True)
        End Set
    End Property
	Public ReadOnly Property Answer5Points_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer5Points", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer5Points", "Answer 5Points")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer5Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer5Points")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer5Points_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer5Points")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer5Points"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Points paired with Answer6.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer6Points")>
    Public Property Answer6Points As Byte
        Get
            If isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Answer6Points
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer6Points")
            Return Nothing
        End Get
        Set(value As Byte)
            Dim PreviousValue As Byte = ItemModel.Answer6Points
            If ChangePropertyValue(ItemModel.Answer6Points, value, "Answer6Points") Then RaisePropertyChanged("Answer6Points")
            PropertyModified("Answer6Points", PreviousValue, True)
        End Set
    End Property
	Public ReadOnly Property Answer6Points_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer6Points", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer6Points", "Answer 6Points")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer6Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer6Points")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer6Points_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer6Points")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer6Points"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Points paired with Answer7.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer7Points")>
    Public Property Answer7Points As Byte
        Get
            If isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Answer7Points
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer7Points")
            Return Nothing
        End Get
        Set(value As Byte)
            Dim PreviousValue As Byte = ItemModel.Answer7Points
            If ChangePropertyValue(ItemModel.Answer7Points, value, "Answer7Points") Then RaisePropertyChanged("Answer7Points")
            PropertyModified("Answer7Points", PreviousValue, True)
        End Set
    End Property
	Public ReadOnly Property Answer7Points_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer7Points", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer7Points", "Answer 7Points")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer7Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer7Points")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer7Points_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer7Points")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer7Points"
	        Return ToolTipDsc
	    End Get
	End Property

    ''' <summary>
    ''' Points paired with Answer8, the last of the eight points fields.
    ''' </summary>
    <VSEditor("tblVisionObservationQuestion", "Answer8Points")>
    Public Property Answer8Points As Byte
        Get
            If isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Answer8Points
            If LKVisionObservationQuestionViewModel IsNot Nothing Then Return LKVisionObservationQuestionViewModel.GetValue(Of Byte)("Answer8Points")
            Return Nothing
        End Get
        Set(value As Byte)
            Dim PreviousValue As Byte = ItemModel.Answer8Points
            If ChangePropertyValue(ItemModel.Answer8Points, value, "Answer8Points") Then RaisePropertyChanged("Answer8Points")
            PropertyModified("Answer8Points", PreviousValue, True)
        End Set
    End Property
	Public ReadOnly Property Answer8Points_Label As String
	    Get
	        Dim LabelDsc As String = ""
	        If UserGetLabelDsc("Answer8Points", LabelDsc) = False Then
	             LabelDsc = GetTextString("Answer8Points", "Answer 8Points")
			End If
	        Return LabelDsc
	    End Get
	End Property
	Public ReadOnly Property Answer8Points_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Answer8Points")
				Case CheckVisibilityEnum.Hidden
					Return False
				Case CheckVisibilityEnum.Visible
					Return True
				Case CheckVisibilityEnum.Calculated
					Select Case ViewMode
						Case ViewModeEnum.View
							Return True
						Case Else
							Return True
					End Select
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Answer8Points_ToolTip As String
	    Get
	        Dim ToolTipDsc As String = UserDefinedToolTip("Answer8Points")
	        If ToolTipDsc = "" Then ToolTipDsc = "Enter Answer8Points"
	        Return ToolTipDsc
	    End Get
	End Property

	#End Region ' Model Properties

	''' <summary>
	''' Short abbreviation for the record. A non-empty GetAbbrv result wins. Otherwise, without an
	''' LKViewModel, it is computed from DisplayName through CoreFunctions.GetAbbreviation. When an
	''' LKViewModel exists, that view model's own AbbrvDsc is used. Design mode returns "AB".
	''' </summary>
	Public ReadOnly Property AbbrvDsc As String
		Get
			If isDesignMode Then Return "AB"
			' An empty string from GetAbbrv counts as no override. With VB string comparison,
			' Nothing is treated the same way.
			Dim result As String = GetAbbrv()
			If result = "" Then
				If LKViewModel Is Nothing Then
					result = CoreFunctions.GetAbbreviation(DisplayName)
				Else
					result = LKViewModel.AbbrvDsc
				End If
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Title of the card. A non-empty GetDisplayName result wins. Next, an existing LKViewModel
	''' supplies its DisplayName, and that takes precedence over the local description even when
	''' ItemModel is loaded. Only without an LKViewModel is the description used. Save also embeds
	''' this title in its progress message.
	''' </summary>
	Public ReadOnly Property DisplayName As String
	    Get
	        Dim ItemDisplayName As String = GetDisplayName()
	        If ItemDisplayName = "" Then
	            If LKViewModel Is Nothing Then
	                ' CoreFunctions.IIf turns a Nothing description into "" so that the emptiness
	                ' test on the next line works on a string.
	                ItemDisplayName = CoreFunctions.IIf(VisionObservationQuestionDsc Is Nothing, "", VisionObservationQuestionDsc)
	                If ItemDisplayName = "" AndAlso ItemModel IsNot Nothing Then
						' A new record with a blank description gets a placeholder title. For
						' example, Dsc = Nothing and ItemModel.IsAdded = True give "Adding New
						' Record". A blank existing record keeps "".
						If ItemModel.IsAdded Then ItemDisplayName = "Adding New Record"
					End If
	            Else
	                ItemDisplayName = LKViewModel.DisplayName
	            End If
	        End If
	        Return ItemDisplayName
	    End Get
	End Property

	''' <summary>
	''' Form width in pixels. Any positive user value is used as given. Zero or a negative value
	''' falls back to 800. UserGetFormWidth is called a second time to return the value it just
	''' tested.
	''' </summary>
	Public ReadOnly Property FormWidth As Integer
		Get
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800

        End Get
	End Property

	''' <summary>
	''' Form height follows the same rule as the width: a positive user value wins, otherwise 860.
	''' </summary>
	Public ReadOnly Property FormHeight As Integer
		Get
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 860

		End Get
	End Property

    Private Property vmLK As ObjectModel.ObservableCollection(Of ILKVisionObservationQuestionViewModel)

    ''' <summary>
    ''' Strongly typed view of the inherited LKViewModel. Every model property getter uses it as its
    ''' second source after ItemModel, so setting LKViewModel also changes what those getters return
    ''' when ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKVisionObservationQuestionViewModel As LKVisionObservationQuestionViewModel
        Get
            Return LKViewModel
        End Get
	End Property

#End Region ' Property Definitions

#Region " Constructors-Initializers "
	'*************************************************************************************************************
	'* Object Constructor / Initializer
	'*************************************************************************************************************

	Public Sub New()
	    ' The parameterless form is used by VisionObservationQuestionViewModel_DesignMode to build
	    ' a designer instance without any parents.
	    MyBase.new()
	End Sub

	''' <summary>
	''' Wires the card into its parents. ParentViewModel defaults to the record-card parent, and a
	''' separate ViewModel argument replaces that default when one is given.
	''' </summary>
	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)

	    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
	    Me.ParentContainerViewModel = ParentContainerViewModel
	    If ViewModel Is Nothing Then
	        Me.ParentViewModel = ParentRecordCardViewModel
		Else
	        Me.ParentViewModel = ViewModel
	    End If
	End Sub

#End Region ' Constructors-Initializers

#Region " Custom RecordCard Functions "

	''' <summary>
	''' Prepares a new record by choosing a default category. It needs LoadLookups to have run,
	''' because it reads VisionObservationCategoryLK without a Nothing check. It takes the first
	''' entry of the full list, which, unlike AvailableVisionObservationCategoryLK, is not filtered
	''' by Archive.
	''' </summary>
	Protected Overrides Function SetLookupValues() As Boolean
		SetLookupValues = True


	    ' Assigning the category writes into ItemModel through the property setter, so the new
	    ' model must already be attached when this runs.
	    If VisionObservationCategoryLK.Count > 0 Then VisionObservationCategory = VisionObservationCategoryLK.First.ID
	    ' An empty category list blocks creation. The user gets an error message and False is
	    ' returned, so the new record is not started. LoadLookups leaves an empty list after a
	    ' failed server call, so that failure also ends up here.
	    If VisionObservationCategoryLK.Count = 0 Then
	        BaseViewModel.DisplayErrorMessage("Add New VisionObservationQuestion", "Cannot create VisionObservationQuestion As no entries In tblVisionObservationCategory list")
	        Return False
	    End If

	    'End of user defined code
		Return SetLookupValues
	End Function


	''' <summary>
	''' Empty override hook. Nothing is cleared when the base class calls it.
	''' </summary>
	Protected Overrides Sub ClearDependencyLists()

	    'Start of user defined code

	    'End of user defined code
	End Sub


	''' <summary>
	''' Empty override hook. GetItem calls it right after ItemModel is assigned and before
	''' AfterGetItem, so any code added here sees the freshly loaded model.
	''' </summary>
	Protected Overrides Sub LoadLinkedTables()

	    'Start of user defined code

	    'End of user defined code
	End Sub


#End Region ' Custom Recordcard Functions

	''' <summary>
	''' Stores the given ID as the record key through the VisionObservationQuestion setter, which
	''' needs ItemModel to be present.
	''' </summary>
	Public Overrides Sub SetRecordID(ID As Guid)

		VisionObservationQuestion = ID

	End Sub

    ''' <summary>
    ''' All category entries known to this card. It is Nothing until LoadLookups runs, and after
    ''' that it is a list that may be empty. LoadLookups replaces it as a whole rather than editing
    ''' it in place.
    ''' </summary>
    Public Property VisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)

    ''' <summary>
    ''' Entries offered for selection: only those whose Archive is False, built as a new list on
    ''' each read. For example, three loaded categories with one archived give two entries. Before
    ''' LoadLookups this returns Nothing rather than an empty list.
    ''' </summary>
    Public ReadOnly Property AvailableVisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)
        Get
            If VisionObservationCategoryLK IsNot Nothing Then
                Return VisionObservationCategoryLK.Where(Function(x) x.Archive = False).ToList
			Else
                Return Nothing
            End If
        End Get
    End Property

	''' <summary>
	''' Cache of the category entry that matches VisionObservationCategory, so repeated reads by the
	''' projection properties skip the list scan.
	''' </summary>
	Private m_VisionObservationCategory_VisionObservationCategoryLK As LKVisionObservationCategoryViewModel
	''' <summary>
	''' Resolves the current category key to its LKVisionObservationCategoryViewModel. It returns
	''' Nothing while the list is not loaded. The cached entry is reused while its ID still equals
	''' VisionObservationCategory, and otherwise the list is scanned for the first entry with that
	''' ID.
	''' </summary>
	Public Property VisionObservationCategory_VisionObservationCategoryLK As LKVisionObservationCategoryViewModel
	    Get
	        If VisionObservationCategoryLK Is Nothing Then Return Nothing

	        ' The cache is refreshed when it is empty or when the key has changed since it was
	        ' filled, for example after SetLookupValues or a direct write to
	        ' VisionObservationCategory.
	        If m_VisionObservationCategory_VisionObservationCategoryLK Is Nothing OrElse
	            m_VisionObservationCategory_VisionObservationCategoryLK.ID <> VisionObservationCategory Then
	            For Each LK In VisionObservationCategoryLK

	                If LK.ID = VisionObservationCategory Then
	                    m_VisionObservationCategory_VisionObservationCategoryLK = LK
	                    Exit For
	                End If

	            Next
	        End If

	        Return m_VisionObservationCategory_VisionObservationCategoryLK

	    End Get
	    Set(ByVal value As LKVisionObservationCategoryViewModel)
	        ' Setting Nothing only clears the cache and leaves the key unchanged. The next read
	        ' then searches the list for the existing key again.
	        m_VisionObservationCategory_VisionObservationCategoryLK = value

	        ' When a non-Nothing entry with a different ID is picked, the key is updated to match
	        ' and the card is marked Modified. Picking the entry already selected changes nothing.
	        If m_VisionObservationCategory_VisionObservationCategoryLK IsNot Nothing AndAlso
	            VisionObservationCategory <> m_VisionObservationCategory_VisionObservationCategoryLK.ID Then

	            VisionObservationCategory = m_VisionObservationCategory_VisionObservationCategoryLK.ID
	            Modified = True

	        End If

	    End Set
	End Property
	''' <summary>
	''' Display name of the resolved category, or Nothing when no entry matches or the list is not
	''' loaded.
	''' </summary>
	Public ReadOnly Property VisionObservationCategory_DisplayName As String
	    Get
	        If isDesignMode Then Return "(DisplayName)"

	        Dim LK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
	        If LK Is Nothing Then
	            Return Nothing
	        Else
	            Return LK.DisplayName
	        End If

	    End Get
	End Property

    ''' <summary>
    ''' Read-only projection of the resolved category's description, up to 100 characters in
    ''' tblVisionObservationCategory. It returns Nothing when no category resolves.
    ''' </summary>
    <VSEditor("tblVisionObservationCategory", "VisionObservationCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryDsc As String
        Get
            If isDesignMode Then Return "(VisionObservationCategoryDsc Value)"

            Dim LK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.VisionObservationCategoryDsc
            End If

        End Get
    End Property
    ''' <summary>
    ''' The user label override is looked up under the prefixed name, but the text resource uses the
    ''' bare column name. A label set for the category card's own field therefore also applies here
    ''' unless a prefixed override exists.
    ''' </summary>
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("VisionObservationCategory_VisionObservationCategoryDsc", LabelDsc) = False Then
                LabelDsc = GetTextString("VisionObservationCategoryDsc", "Vision Observation Category")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Follows the Calculated rule used for text fields: in View mode it is hidden when the
    ''' projected description is empty or when no category resolved.
    ''' </summary>
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_VisionObservationCategoryDsc")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Calculated
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If VisionObservationCategory_VisionObservationCategoryDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Category number projected as a Byte. When no category resolves, Nothing becomes 0.
    ''' </summary>
    <VSEditor("tblVisionObservationCategory", "VisionObservationCategoryNo")>
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryNo As Byte
        Get
            If isDesignMode Then Return 1
            Dim LK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.VisionObservationCategoryNo
            End If

        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("VisionObservationCategory_VisionObservationCategoryNo", LabelDsc) = False Then
                LabelDsc = GetTextString("VisionObservationCategoryNo", "Vision Observation Category No")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_VisionObservationCategoryNo")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Calculated
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Explanation text of the resolved category, limited to 4000 characters by the attribute. It
    ''' is read-only here and changes only through the category's own record.
    ''' </summary>
    <VSEditor("tblVisionObservationCategory", "CategoryExplanation", MaxLength:=4000)>
    Public ReadOnly Property VisionObservationCategory_CategoryExplanation As String
        Get
            If isDesignMode Then Return "(CategoryExplanation Value)"

            Dim LK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.CategoryExplanation
            End If

        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_CategoryExplanation_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("VisionObservationCategory_CategoryExplanation", LabelDsc) = False Then
                LabelDsc = GetTextString("CategoryExplanation", "Category Explanation")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In View mode the explanation is hidden when empty, and that includes the case where no
    ''' category resolved.
    ''' </summary>
    Public ReadOnly Property VisionObservationCategory_CategoryExplanation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_CategoryExplanation")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Calculated
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If VisionObservationCategory_CategoryExplanation = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Question count stored on the category record, projected as a Byte that reads 0 when no
    ''' category resolves. This class does not compute or check it against the questions themselves.
    ''' </summary>
    <VSEditor("tblVisionObservationCategory", "NoOfQuestions")>
    Public ReadOnly Property VisionObservationCategory_NoOfQuestions As Byte
        Get
            If isDesignMode Then Return 1
            Dim LK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.NoOfQuestions
            End If

        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_NoOfQuestions_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("VisionObservationCategory_NoOfQuestions", LabelDsc) = False Then
                LabelDsc = GetTextString("NoOfQuestions", "No Of Questions")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_NoOfQuestions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_NoOfQuestions")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Calculated
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Key of the section that the resolved category belongs to, as stored on the category entry.
    ''' With no category it falls back to the Guid default.
    ''' </summary>
    <VSEditor("tblVisionObservationCategory", "VisionObservationSection")>
    Public ReadOnly Property VisionObservationCategory_VisionObservationSection As Guid
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.VisionObservationSection
            End If

        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_VisionObservationSection_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("VisionObservationCategory_VisionObservationSection", LabelDsc) = False Then
                LabelDsc = GetTextString("VisionObservationSection", "Vision Observation Section")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_VisionObservationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_VisionObservationSection")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Calculated
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive flag of the resolved category. When no category resolves, Nothing converts to False,
    ''' so an unmatched key reads as not archived.
    ''' </summary>
    <VSEditor("tblVisionObservationCategory", "Archive")>
    Public ReadOnly Property VisionObservationCategory_Archive As Boolean
        Get
            If isDesignMode Then Return False
            Dim LK As LKVisionObservationCategoryViewModel = VisionObservationCategory_VisionObservationCategoryLK
            If LK Is Nothing Then
                Return Nothing
            Else
                Return LK.Archive
            End If

        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("VisionObservationCategory_Archive", LabelDsc) = False Then
                LabelDsc = GetTextString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_Archive")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Calculated
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh instance for designer binding. It has an empty VisionObservationQuestionModel
    ''' as ItemModel and an empty LK model wrapped as LKViewModel, so neither fallback source is
    ''' Nothing. A new instance is created on every read.
    ''' </summary>
    Public Shared ReadOnly Property VisionObservationQuestionViewModel_DesignMode As VisionObservationQuestionViewModel
        Get

            Dim NewViewModel As New VisionObservationQuestionViewModel

            Dim NewModel As New VisionObservationQuestionModel
            NewViewModel.ItemModel = NewModel

            Dim LKModel As New LKVisionObservationQuestionModel
            Dim LKViewModel As New LKVisionObservationQuestionViewModel With {.LKVisionObservationQuestionModel = LKModel}
            NewViewModel.LKViewModel = LKViewModel

            Return NewViewModel

        End Get
    End Property

    ''' <summary>
    ''' Sets the record ID and then delegates to the overload that does the loading, so the loaded
    ''' record is always the one named here.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' Full load of the record. It stores the mask, returns an empty reply when UpdateRequired says
    ''' no reload is needed, loads the category list, calls BeforeGetItem, then fetches the model. A
    ''' failed proxy reply is passed back unchanged and ItemModel is left as it was.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask
        If UpdateRequired() = False Then Return New ServerReplyContext

        ' Lookups are loaded before the model arrives, so category projections can resolve once
        ' the later blanket property-change notification fires.
        LookupsLoaded = (Await LoadLookups())

        BeforeGetItem()

        Dim VisionObservationQuestionProxy As New VisionObservationQuestionProxy

        Dim GetReply As ServerModelReplyContext(Of VisionObservationQuestionModel) = Await VisionObservationQuestionProxy.GetVisionObservationQuestionAsync(ID, False)

        If GetReply.Success Then

            ' A successful reply with no model is turned into a failure whose error message names
            ' the missing ID. ItemModel is not touched in that case.
            If GetReply.Model Is Nothing Then
                GetReply.ResultInformation = ""
                GetReply.Success = False
                GetReply.ErrorContext = New ErrorContext($"VisionObservationQuestion with ID {ID} not found", "", "")
                Return GetReply.ToServerReplyContext

            Else
                ItemModel = GetReply.Model
                LoadLinkedTables()
                AfterGetItem()

                ' An empty property name notifies listeners that every property may have changed,
                ' so all bound labels, visibility flags and values re-read in one pass.
                RaisePropertyChanged("")
                ' Modified is cleared last, after the model swap and the hooks, so loading a
                ' record does not leave the card looking edited.
                Modified = False

            End If

        End If

        Return GetReply.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Loads only the light lookup record for the current ID. It does nothing and returns an empty
    ''' reply when an LKViewModel is already present. The proxy is disposed by the Using block
    ''' whether the call succeeds or not.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)

        If LKViewModel IsNot Nothing Then Return New ServerReplyContext

        Using LKProxy As New VisionObservationQuestionProxy

            Dim LKReply As ServerLKModelReplyContext(Of LKVisionObservationQuestionModel) = Await LKProxy.VisionObservationQuestionLookupItemAsync(ID, False)
            If LKReply.Success Then
                ' On success the reply model is wrapped as the LKViewModel, and the category list
                ' is then loaded so category projections can resolve for this light record too.
                LKViewModel = New LKVisionObservationQuestionViewModel With {.LKVisionObservationQuestionModel = LKReply.Model}
                Await LoadLookups()
            End If

            Return LKReply

        End Using

    End Function

    ''' <summary>
    ''' Saves the record. OKToSave must pass first, otherwise its reply is returned and nothing else
    ''' runs. The steps are BeforeUpdateUserCode, the server update, then AfterUpdateUserCode, and
    ''' each must succeed before the next one runs. EndScreenUpdate closes the progress display
    ''' opened by StartScreenUpdate whatever happened in between.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        Dim SaveReply As ServerReplyContext = OKToSave()
        If SaveReply.Success Then

            StartScreenUpdate("Updating " & DisplayName, 0)

            SaveReply = Await BeforeUpdateUserCode()

            If SaveReply.Success Then

                Dim VisionObservationQuestionProxy As New VisionObservationQuestionProxy

                ' The server is called only when the model is added, modified or deleted. An
                ' unchanged record returns the reply from BeforeUpdateUserCode without contacting
                ' the server.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' UpdateStages is raised before the call and UpdateProgress after it, so the
                    ' progress display counts this update as one stage.
                    UpdateStages += 1
                    SaveReply = Await VisionObservationQuestionProxy.UpdateVisionObservationQuestionAsync(ItemModel, False)
                    UpdateProgress += 1
                    If SaveReply.Success Then

                        Dim VisionObservationQuestionCollection As LKVisionObservationQuestionViewModelCollection = Nothing
                        ' The console's displayed collection is patched only when it holds
                        ' question lookups. With any other collection type it stays Nothing and
                        ' UpdateLKData skips the local collection changes.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKVisionObservationQuestionViewModelCollection Then VisionObservationQuestionCollection = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection

                        SaveReply = Await AfterUpdateUserCode()
                        If SaveReply.Success Then

                            ' Modified is cleared only after both the server update and
                            ' AfterUpdateUserCode succeed. A failure leaves the card marked as
                            ' changed.
                            Modified = False

                            ' UpdateLKData runs before AcceptAllChanges because it branches on
                            ' ItemModel's WasAddedOrModified and WasDeleted flags. It needs to
                            ' read those flags for the save just made.
                            Await UpdateLKData(VisionObservationQuestionProxy, VisionObservationQuestionCollection)

                            If VisionObservationQuestionCollection IsNot Nothing Then VisionObservationQuestionCollection.RefreshLookupList()
                            ' Notifies bindings of LKViewModel after the collection refresh so
                            ' views bound to it re-read it.
                            RaisePropertyChanged("LKViewModel")

                            ItemModel.AcceptAllChanges()

                        End If

                    End If
                End If

            End If

            EndScreenUpdate()

        End If

        Return SaveReply

    End Function

	''' <summary>
	''' Pushes the saved record to the sync store and, when a collection is given, brings that
	''' collection in line. Added or modified records are sent as a full sync copy and then
	''' re-fetched as lookup items into the collection. Deleted records are removed from the
	''' collection first and then deleted from the sync store.
	''' </summary>
	Public Async Function UpdateLKData(VisionObservationQuestionProxy as VisionObservationQuestionProxy, 
									LKVisionObservationQuestionViewModelCollection as LKVisionObservationQuestionViewModelCollection) as Task
		
		If ItemModel.WasAddedOrModified Then
			' The sync copy is filled through this view model's properties, so each value comes
			' from ItemModel, or from the LKViewModel if ItemModel were absent.
			Dim syncCopy As New syncVisionObservationQuestionModel
			With syncCopy
				.VisionObservationQuestion = Me.VisionObservationQuestion
				.VisionObservationQuestionDsc = Me.VisionObservationQuestionDsc
				.VisionObservationQuestionNo = Me.VisionObservationQuestionNo
				.VisionObservationCategory = Me.VisionObservationCategory
				.QuestionExplanation = Me.QuestionExplanation
				.Answer1 = Me.Answer1
				.Answer2 = Me.Answer2
				.Answer3 = Me.Answer3
				.Answer4 = Me.Answer4
				.Answer5 = Me.Answer5
				.Answer6 = Me.Answer6
				.Answer7 = Me.Answer7
				.Answer8 = Me.Answer8
				.Answer1Points = Me.Answer1Points
				.Answer2Points = Me.Answer2Points
				.Answer3Points = Me.Answer3Points
				.Answer4Points = Me.Answer4Points
				.Answer5Points = Me.Answer5Points
				.Answer6Points = Me.Answer6Points
				.Answer7Points = Me.Answer7Points
				.Answer8Points = Me.Answer8Points
				.Archive = Me.Archive

			End With
			' The first argument True and the trailing False are passed as given. The reply is not
			' used to decide whether the collection is patched.
			Dim SaveReply = Await VisionObservationQuestionProxy.UpdateVisionObservationQuestionToSyncAsync(True, syncCopy, False)
			If LKVisionObservationQuestionViewModelCollection IsNot Nothing Then
				
				'Bring record up-to-date in Lookup Collection
				'Update LK record in VisionObservationQuestion LK
				Dim ModelReply = Await VisionObservationQuestionProxy.VisionObservationQuestionLookupItemAsync(Me.VisionObservationQuestion, False)
				If ModelReply.Success AndAlso ModelReply.Model IsNot Nothing Then
					Dim ReceivedModel = ModelReply.Model
					' WasAdded chooses between adding a new entry and updating the existing one.
					' An add happens only when the collection's vmLK list exists.
					If ItemModel.WasAdded Then
						If LKVisionObservationQuestionViewModelCollection.vmLK IsNot Nothing Then _
							LKVisionObservationQuestionViewModelCollection.vmLK.Add(New LKVisionObservationQuestionViewModel With {.LKVisionObservationQuestionModel = ReceivedModel})
					Else
						' For an existing record the entry with the same ID receives the new
						' model. If no entry matches, the collection is left as it was.
						Dim UpdateLK = LKVisionObservationQuestionViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.VisionObservationQuestion).FirstOrDefault
						If UpdateLK IsNot Nothing Then
							UpdateLK.LKVisionObservationQuestionModel = ReceivedModel
						End If
					End If
				End If

			End If

		ElseIf ItemModel.WasDeleted Then

			'Remove record from lookup collection
			Dim LKViewModel As LKVisionObservationQuestionViewModel = Nothing
			Dim DeletedModel As LKVisionObservationQuestionModel
			' The entry is removed from the local collection before the sync delete, so the
			' displayed list drops the record even while the sync call is still pending.
			If LKVisionObservationQuestionViewModelCollection IsNot Nothing Then
				LKViewModel = LKVisionObservationQuestionViewModelCollection.vmLK _
					.Where(Function(lk) lk.ID = Me.VisionObservationQuestion) _
					.FirstOrDefault
				DeletedModel = LKViewModel.LKVisionObservationQuestionModel
				LKVisionObservationQuestionViewModelCollection.vmLK.Remove(LKViewModel)
			End If

			' The sync delete is sent by key alone and runs whether or not a collection was given.
			Await VisionObservationQuestionProxy.DeleteVisionObservationQuestionToSyncAsync(True, Me.VisionObservationQuestion, False)

		End If

	End Function


	''' <summary>
	''' Sync-only form of UpdateLKData: it sends the same full sync copy or delete as the overload
	''' above but does not touch any displayed collection.
	''' </summary>
	Public Async Function UpdateLKData(VisionObservationQuestionProxy as VisionObservationQuestionProxy) as Task

		If ItemModel.WasAddedOrModified Then
			Dim syncCopy As New syncVisionObservationQuestionModel
			With syncCopy
				.VisionObservationQuestion = Me.VisionObservationQuestion
				.VisionObservationQuestionDsc = Me.VisionObservationQuestionDsc
				.VisionObservationQuestionNo = Me.VisionObservationQuestionNo
				.VisionObservationCategory = Me.VisionObservationCategory
				.QuestionExplanation = Me.QuestionExplanation
				.Answer1 = Me.Answer1
				.Answer2 = Me.Answer2
				.Answer3 = Me.Answer3
				.Answer4 = Me.Answer4
				.Answer5 = Me.Answer5
				.Answer6 = Me.Answer6
				.Answer7 = Me.Answer7
				.Answer8 = Me.Answer8
				.Answer1Points = Me.Answer1Points
				.Answer2Points = Me.Answer2Points
				.Answer3Points = Me.Answer3Points
				.Answer4Points = Me.Answer4Points
				.Answer5Points = Me.Answer5Points
				.Answer6Points = Me.Answer6Points
				.Answer7Points = Me.Answer7Points
				.Answer8Points = Me.Answer8Points
				.Archive = Me.Archive

			End With
			Dim SaveReply = Await VisionObservationQuestionProxy.UpdateVisionObservationQuestionToSyncAsync(True, syncCopy, False)

		ElseIf ItemModel.WasDeleted Then

			Dim SaveReply = Await VisionObservationQuestionProxy.DeleteVisionObservationQuestionToSyncAsync(True, Me.VisionObservationQuestion, False)

		End If

	End Function

    ''' <summary>
    ''' Loads the category list once per instance. LookupsLoaded is set before the first await, so a
    ''' second call made while the first is still waiting returns True without starting another
    ''' load.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If LookupsLoaded = False Then
            LookupsLoaded = True

            Dim VisionObservationCategoryProxy As New VisionObservationCategoryProxy
            ' An empty string is passed as the lookup filter. ConfigureAwait(False) lets the rest
            ' of this method continue without returning to the caller's context, so the list
            ' assignment and the notifications below may run on another thread.
            Dim VisionObservationCategoryReply As ServerLKModelListReplyContext(Of LKVisionObservationCategoryModel) = Await VisionObservationCategoryProxy.VisionObservationCategoryLookupAsync("", False).ConfigureAwait(False)
            ' The new list is built separately and assigned in one step, so readers see either no
            ' list or a complete one, never a half-filled one.
            Dim NewVisionObservationCategoryLK As New List(Of LKVisionObservationCategoryViewModel)
            If VisionObservationCategoryReply.Success Then
                For Each CategoryModel In VisionObservationCategoryReply.ModelList
                    NewVisionObservationCategoryLK.Add(New LKVisionObservationCategoryViewModel With {.LKVisionObservationCategoryModel = CategoryModel})
                Next
                VisionObservationCategoryLK = NewVisionObservationCategoryLK
            Else
                ' A failed reply still leaves a list, empty but not Nothing. SetLookupValues then
                ' reports that no categories exist instead of failing on a missing list.
                VisionObservationCategoryLK = New List(Of LKVisionObservationCategoryViewModel)
            End If
            ' Bound category pickers and the category display name are told to re-read now that
            ' VisionObservationCategoryLK has been replaced.
            RaisePropertyChanged("AvailableVisionObservationCategoryLK")
            RaisePropertyChanged("VisionObservationCategory_DisplayName")
            RaisePropertyChanged("VisionObservationCategory_DisplayName")
        End If

        ' Returns True whether or not the server reply succeeded. Callers can detect a failed load
        ' only by finding the list empty.
        Return True

    End Function

End Class
