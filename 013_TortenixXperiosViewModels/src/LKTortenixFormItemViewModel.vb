' Exposes one Tortenix form item record to data binding, pairing each value with a caption string
' and a visibility flag. Value properties read the model held in the base class slot and return
' fixed placeholders in design mode or when no model is set. Caption properties ask
' UserGetLabelDsc for an override and otherwise take the language string for the field key.
' Visibility properties ask UserCodeCheckVisibility, and for several value fields a Notspecified
' answer shows the field only when its value is non-empty or non-zero. EnsureItemLoadedAsync fills
' the model from the server when none is present, before the value properties carry real data.
Imports Tortenix.Xperios.BL
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds no fields of its own. Every value is read on demand from the model in the base slot, so a
''' property reflects the model at the moment a binding or caller reads it.
''' </summary>
Public Class LKTortenixFormItemViewModel : Inherits LKBaseViewModel
    Implements ILKTortenixFormItemViewModel

    ''' <summary>
    ''' Typed view over the base model slot. This setter raises only "LKTortenixFormItemModel".
    ''' Bindings on ID, Label, MinValue and the other value properties get no notification from it.
    ''' </summary>
    Public Property LKTortenixFormItemModel As LKTortenixFormItemModel Implements ILKTortenixFormItemViewModel.LKTortenixFormItemModel
        Get
            ' LKBaseModel is converted to LKTortenixFormItemModel on return. Nothing passes
            ' through unchanged. A model of another type held in the base slot fails the
            ' conversion at runtime.
            Return LKBaseModel
        End Get
        Set(value As LKTortenixFormItemModel)
            ' Stores into the shared base slot. The ID override and every typed getter read
            ' through this property, so replacing the model changes all of them at once.
            LKBaseModel = value
            ' The name is passed as plain text and not checked by the compiler, so it must be
            ' edited by hand if the property is ever renamed.
            RaisePropertyChanged("LKTortenixFormItemModel")
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base ID with the loaded record's key. Design mode and an unloaded model both
    ''' yield the same fixed Guid, so that value alone cannot tell the two apart.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' OrElse short-circuits, so in design mode the model property is never read and its
            ' conversion from the base slot never runs.
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKTortenixFormItemModel.ID
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the form item as a whole, under key "TortenixFormItem". It reads no model data,
    ''' so it works before EnsureItemLoadedAsync has run.
    ''' </summary>
    Public ReadOnly Property TortenixFormItem_Label As String
        Get
            Dim UserLabelDsc = ""
            ' UserLabelDsc is handed to the user hook. When the hook returns True, the text it
            ' holds is returned as it stands and the language lookup is skipped, so an override
            ' always takes precedence.
            If UserGetLabelDsc("TortenixFormItem", UserLabelDsc) = False Then
                ' Called only when the hook declines. It passes the field key together with an
                ' English caption, here "Tortenix Form Item", for the language lookup.
                UserLabelDsc = XperiosLanguage.GetLanguageString("TortenixFormItem", "Tortenix Form Item")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Maps the visibility answer for key "TortenixFormItem" to a Boolean. Hide gives False, Show
    ''' and Notspecified give True, and any other enum value reaches Case Else and gives False.
    ''' </summary>
    Public ReadOnly Property TortenixFormItem_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("TortenixFormItem")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no rule given, this field is shown by default. Several value fields further
                ' down test their content at this point instead.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any value outside the three named members hides the field, so an unlisted enum
                ' member behaves like Hide until a case is written for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Key of the owning form, read from the loaded record. The design-mode and unloaded
    ''' placeholder is the same fixed Guid that ID returns.
    ''' </summary>
    Public ReadOnly Property TortenixForm As Guid Implements ILKTortenixFormItemViewModel.TortenixForm
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKTortenixFormItemModel.TortenixForm
            End If
        End Get
    End Property


    Public ReadOnly Property TortenixForm_Label As String
        Get
            Dim UserLabelDsc = ""
            If UserGetLabelDsc("TortenixForm", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("TortenixForm", "Tortenix Form")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property TortenixForm_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("TortenixForm")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Numeric code of the item kind, decoded by TortenixFormItemType_Formatted for codes 1 to 9.
    ''' The design-mode and unloaded placeholder is 1, which formats as "Label".
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType As Byte Implements ILKTortenixFormItemViewModel.TortenixFormItemType
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                Return 1
            Else
                Return LKTortenixFormItemModel.TortenixFormItemType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the type code into display text. A user hook is asked first; otherwise the code goes
    ''' through the fixed table below, so a record with type 5 shows "Date Value".
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType_Formatted As String
        Get
            Dim FormattedValue = ""
            ' When UserGetFormattedValue returns True, its text is used unchanged and the built-in
            ' table is skipped entirely.
            If UserGetFormattedValue("TortenixFormItemType", FormattedValue) = False Then
                ' Reads through the TortenixFormItemType property, so design mode and a missing
                ' model both land on case 1 and show "Label".
                Select Case TortenixFormItemType
                    Case 1
                        Return "Label"
                    Case 2
                        Return "Numeric"
                    Case 3
                        Return "Text Box Single Line"
                    Case 4
                        Return "Text Box Multi Line"
                    Case 5
                        Return "Date Value"
                    Case 6
                        Return "Email"
                    Case 7
                        Return "CheckBox"
                    Case 8
                        Return "CheckBox and Text"
                    Case 9
                        Return "Dropdown"
                End Select
                ' Codes 0 and 10 to 255 can be held by the Byte but are not in the table. They
                ' yield an empty string rather than an error.
                Return ""
            Else
                Return FormattedValue
            End If
        End Get
    End Property

    Public ReadOnly Property TortenixFormItemType_Label As String
        Get
            Dim UserLabelDsc = ""
            If UserGetLabelDsc("TortenixFormItemType", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("TortenixFormItemType", "Tortenix Form Item Type")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Governs the type field itself. The per-option flags below use separate keys, so hiding this
    ''' field leaves their values unchanged.
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("TortenixFormItemType")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TortenixFormItemType_Label_Visible As Boolean
        Get
            ' Each item type option has its own key of the form "TortenixFormItemType_<option>",
            ' so one option can be hidden without hiding the type field. Unlike the value fields,
            ' these have no emptiness check under Notspecified.
            Dim UserVisible = UserCodeCheckVisibility("TortenixFormItemType_Label")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for option code 2, "Numeric", in the type table. Like the other option flags, it reads
    ''' no model data and stays valid before the record loads.
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType_Numeric_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("TortenixFormItemType_Numeric")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for option code 3, "Text Box Single Line". Its key suffix is the option text with the
    ''' spaces removed.
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType_TextBoxSingleLine_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("TortenixFormItemType_TextBoxSingleLine")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for option code 4, "Text Box Multi Line". Hide, Show and Notspecified map exactly as
    ''' for the type field.
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType_TextBoxMultiLine_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("TortenixFormItemType_TextBoxMultiLine")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for option code 5, "Date Value". An unlisted enum answer hides it through Case Else.
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType_DateValue_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("TortenixFormItemType_DateValue")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for option code 6, "Email". It is independent of the type field's own visibility key.
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType_Email_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("TortenixFormItemType_Email")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for option code 7, "CheckBox". It is separate from code 8, so the two check box options
    ''' can be shown or hidden individually.
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType_CheckBox_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("TortenixFormItemType_CheckBox")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for option code 8, "CheckBox and Text", under key suffix "CheckBoxAndText".
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType_CheckBoxAndText_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("TortenixFormItemType_CheckBoxAndText")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag for option code 9, "Dropdown", the last code the type table decodes.
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType_Dropdown_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("TortenixFormItemType_Dropdown")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Position of the item as a Byte, so it ranges from 0 to 255. The placeholder is 1 in design
    ''' mode or before load.
    ''' </summary>
    Public ReadOnly Property SequenceNo As Byte Implements ILKTortenixFormItemViewModel.SequenceNo
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                Return 1
            Else
                Return LKTortenixFormItemModel.SequenceNo
            End If
        End Get
    End Property


    Public ReadOnly Property SequenceNo_Label As String
        Get
            Dim UserLabelDsc = ""
            If UserGetLabelDsc("SequenceNo", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("SequenceNo", "Sequence No")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' SequenceNo has no zero test under Notspecified, so a sequence of 0 is still shown, unlike
    ''' MinValue or MaxChar.
    ''' </summary>
    Public ReadOnly Property SequenceNo_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("SequenceNo")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Main caption text from the record. The bracketed placeholder is non-empty, so Label_Visible
    ''' comes out True in design mode under Notspecified.
    ''' </summary>
    Public ReadOnly Property Label As String Implements ILKTortenixFormItemViewModel.Label
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                Return "(Label Value)"
            Else
                Return LKTortenixFormItemModel.Label
            End If
        End Get
    End Property


    Public ReadOnly Property Label_Label As String
        Get
            Dim UserLabelDsc = ""
            If UserGetLabelDsc("Label", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("Label", "Label")
            End If
            Return UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified this flag depends on content rather than defaulting to True, while Show
    ''' still displays an empty label.
    ''' </summary>
    Public ReadOnly Property Label_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("Label")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic the = operator treats Nothing as equal to "", so a Label of
                    ' Nothing hides the same way as an empty one. For example, Label "Name" under
                    ' Notspecified gives True and "" gives False.
                    If Label = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Secondary caption text, with the same placeholder rule and model read as Label.
    ''' </summary>
    Public ReadOnly Property SubLabel As String Implements ILKTortenixFormItemViewModel.SubLabel
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                Return "(SubLabel Value)"
            Else
                Return LKTortenixFormItemModel.SubLabel
            End If
        End Get
    End Property


    Public ReadOnly Property SubLabel_Label As String
        Get
            Dim UserLabelDsc = ""
            If UserGetLabelDsc("SubLabel", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("SubLabel", "Sub Label")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property SubLabel_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("SubLabel")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same test as Label_Visible: Nothing or "" hides under Notspecified, while
                    ' Show displays even an empty sub label.
                    If SubLabel = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Lower numeric bound stored on the record. Nothing in this class compares it with MaxValue.
    ''' </summary>
    Public ReadOnly Property MinValue As Integer Implements ILKTortenixFormItemViewModel.MinValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                ' The placeholder is 1 rather than 0, so MinValue_Visible comes out True in design
                ' mode under Notspecified.
                Return 1
            Else
                Return LKTortenixFormItemModel.MinValue
            End If
        End Get
    End Property


    Public ReadOnly Property MinValue_Label As String
        Get
            Dim UserLabelDsc = ""
            If UserGetLabelDsc("MinValue", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("MinValue", "Min Value")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property MinValue_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("MinValue")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero counts as unset: MinValue 0 hides, while 5 or -3 shows. A bound of
                    ' exactly 0 therefore appears only when UserCodeCheckVisibility answers Show.
                    If MinValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Upper numeric bound. Like MinValue, its placeholder is 1 and it is not compared with the
    ''' lower bound here.
    ''' </summary>
    Public ReadOnly Property MaxValue As Integer Implements ILKTortenixFormItemViewModel.MaxValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                Return 1
            Else
                Return LKTortenixFormItemModel.MaxValue
            End If
        End Get
    End Property


    Public ReadOnly Property MaxValue_Label As String
        Get
            Dim UserLabelDsc = ""
            If UserGetLabelDsc("MaxValue", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("MaxValue", "Max Value")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property MaxValue_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("MaxValue")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' MaxValue 0 hides under Notspecified, and any non-zero value, negative
                    ' included, shows.
                    If MaxValue = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pattern text as stored on the record. This class only passes it through and never compiles
    ''' or applies it.
    ''' </summary>
    Public ReadOnly Property ValidRegex As String Implements ILKTortenixFormItemViewModel.ValidRegex
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                Return "(ValidRegex Value)"
            Else
                Return LKTortenixFormItemModel.ValidRegex
            End If
        End Get
    End Property


    Public ReadOnly Property ValidRegex_Label As String
        Get
            Dim UserLabelDsc = ""
            If UserGetLabelDsc("ValidRegex", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("ValidRegex", "Valid Regex")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property ValidRegex_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("ValidRegex")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing pattern hides the field under Notspecified, so it
                    ' appears only when the record carries a pattern or a Show rule applies.
                    If ValidRegex = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Formula text passed through from the record without being evaluated here.
    ''' </summary>
    Public ReadOnly Property ValidFormula As String Implements ILKTortenixFormItemViewModel.ValidFormula
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                Return "(ValidFormula Value)"
            Else
                Return LKTortenixFormItemModel.ValidFormula
            End If
        End Get
    End Property


    Public ReadOnly Property ValidFormula_Label As String
        Get
            Dim UserLabelDsc = ""
            If UserGetLabelDsc("ValidFormula", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("ValidFormula", "Valid Formula")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property ValidFormula_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("ValidFormula")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The emptiness test matches ValidRegex: no formula text means hidden unless
                    ' the answer is Show.
                    If ValidFormula = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The character limits are Integers, not Bytes, so they are not capped at 255 like SequenceNo
    ''' and TortenixFormItemType.
    ''' </summary>
    Public ReadOnly Property MaxChar As Integer Implements ILKTortenixFormItemViewModel.MaxChar
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                Return 1
            Else
                Return LKTortenixFormItemModel.MaxChar
            End If
        End Get
    End Property


    Public ReadOnly Property MaxChar_Label As String
        Get
            Dim UserLabelDsc = ""
            If UserGetLabelDsc("MaxChar", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("MaxChar", "Max Char")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property MaxChar_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("MaxChar")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero is treated like an unset value and hides the field. For example,
                    ' MaxChar 200 shows and 0 hides under Notspecified.
                    If MaxChar = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MinChar As Integer Implements ILKTortenixFormItemViewModel.MinChar
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                ' MinChar and MaxChar both use placeholder 1 before load, so in design mode the
                ' two limits are equal.
                Return 1
            Else
                Return LKTortenixFormItemModel.MinChar
            End If
        End Get
    End Property


    Public ReadOnly Property MinChar_Label As String
        Get
            Dim UserLabelDsc = ""
            If UserGetLabelDsc("MinChar", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("MinChar", "Min Char")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property MinChar_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("MinChar")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same zero rule as MaxChar: a MinChar of 0 hides under Notspecified.
                    If MinChar = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Column name text from the record, with a bracketed placeholder in design mode or before
    ''' load.
    ''' </summary>
    Public ReadOnly Property ColumnName As String Implements ILKTortenixFormItemViewModel.ColumnName
        Get
            If Bootstrapper.IsDesignMode OrElse LKTortenixFormItemModel Is Nothing Then
                Return "(ColumnName Value)"
            Else
                Return LKTortenixFormItemModel.ColumnName
            End If
        End Get
    End Property


    Public ReadOnly Property ColumnName_Label As String
        Get
            Dim UserLabelDsc = ""
            If UserGetLabelDsc("ColumnName", UserLabelDsc) = False Then
                UserLabelDsc = XperiosLanguage.GetLanguageString("ColumnName", "Column Name")
            End If
            Return UserLabelDsc
        End Get
    End Property

    Public ReadOnly Property ColumnName_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("ColumnName")
            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing or an empty column name hides under Notspecified, following the same
                    ' Visual Basic string comparison as Label.
                    If ColumnName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Delegates to GetDisplayName on every read without caching, so the result follows whatever
    ''' that method uses at the time.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Read the Tortenix Form Item Model from the network server
    ''' </summary>
    ''' <param name="ID">ID Of record to load</param>
    ''' <returns></returns>
    Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' The load runs only when no model is present. If one is already set, the passed ID is not
        ' compared with it and no server call is made, even for a different ID.
        If LKTortenixFormItemModel Is Nothing Then
            ' A new proxy is created for each call and the lookup is awaited, so control returns
            ' to the caller during the network wait. On a failed reply the model stays Nothing and
            ' a later call will try again.
            Dim Reply = Await (New TortenixFormItemProxy).TortenixFormItemLookupItemAsync(ID)
            'Check For Issues
            If Not Reply.Success Then Return Reply.ToServerReplyContext
            ' Assigning through the property, not the base slot, raises the change notification
            ' for LKTortenixFormItemModel.
            LKTortenixFormItemModel = Reply.Model
        End If
        ' Reached both after a successful load and when a model was already present, so the reply
        ' does not show whether the server was contacted.
        Return New ServerReplyContext
    End Function

End Class
