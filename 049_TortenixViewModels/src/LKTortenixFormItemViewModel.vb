' Exposes one form item record to a view as read-only properties, each value paired with a caption
' and a show/hide flag. Captions first ask UserGetLabelDsc for an override and otherwise fall back
' to Language.GetLanguageString with a built-in English default. Flags turn the
' CheckVisibilityEnum result of UserCodeCheckVisibility into a Boolean, and for several fields
' ConditionalShow also tests the field's own value. Value properties read LKTortenixFormItemModel,
' which the owning collection assigns or GetItem fetches through TortenixFormItemProxy. Until one
' of those has run, and always in design mode, the value properties return fixed placeholders.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Read-only wrapper over one LKTortenixFormItemModel. Each field has a value, a _Label and a
''' _Visible property. In design mode, or before a model is attached, values come from fixed
''' placeholders instead of the model.
''' </summary>
Public Class LKTortenixFormItemViewModel
    Inherits LKBaseViewModel
    Implements ILKTortenixFormItemViewModel

#Region "CUSTOM VIEWMODEL VARIABLES GO HERE"


#End Region

#Region "MODELS: LKTortenixFormItemModel"

    ''' <summary>
    ''' Backing record for every value property; while it is Nothing each getter returns its
    ''' placeholder instead of dereferencing it. As an auto-property, assigning it raises no
    ''' property-change notification by itself, so bound views only see new values when they read
    ''' them again.
    ''' </summary>
    Public Property LKTortenixFormItemModel As LKTortenixFormItemModel Implements ILKTortenixFormItemViewModel.LKTortenixFormItemModel

#End Region

#Region "PROPERTIES GO HERE"

    ''' <summary>
    ''' Design mode is checked before the model, so designer previews never touch data. Both early
    ''' exits return the same fixed Guid placeholder.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKTortenixFormItemModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKTortenixFormItemModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup order: when UserGetLabelDsc returns True, whatever it left in _LabelValue is
    ''' returned as is. Otherwise the language table is asked for the key, with the English text as
    ''' the default. Every other _Label property follows this same two-step pattern with its own
    ''' key.
    ''' </summary>
    Public ReadOnly Property TortenixFormItem_Label As String
        Get
            Dim _LabelValue As String = ""
            If Not UserGetLabelDsc("TortenixFormItem", _LabelValue) Then
                _LabelValue = Language.GetLanguageString("TortenixFormItem", "Tortenix Form Item")
            End If
            Return _LabelValue
        End Get
    End Property
    ''' <summary>
    ''' NeverShow and any value not listed give False, and AlwaysShow gives True. ConditionalShow
    ''' also gives True, since no value is tested for this entry.
    ''' </summary>
    Public ReadOnly Property TortenixFormItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormItem")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ConditionalShow
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Passes the model's TortenixForm through, with the same design-mode and missing-model
    ''' placeholder rule as ID.
    ''' </summary>
    Public ReadOnly Property TortenixForm As Guid Implements ILKTortenixFormItemViewModel.TortenixForm
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.LKTortenixFormItemModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKTortenixFormItemModel.TortenixForm
        End Get
    End Property

    Public ReadOnly Property TortenixForm_Label As String
        Get
            Dim _LabelValue As String = ""
            If Not UserGetLabelDsc("TortenixForm", _LabelValue) Then
                _LabelValue = Language.GetLanguageString("TortenixForm", "Tortenix Form")
            End If
            Return _LabelValue
        End Get
    End Property
    Public ReadOnly Property TortenixForm_Visible As Boolean
        Get
            ' Same rule as TortenixFormItem_Visible: ConditionalShow always shows, and unlisted
            ' values hide.
            Select Case UserCodeCheckVisibility("TortenixForm")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ConditionalShow
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The placeholder 1 means a designer preview and an unloaded item both format as the first
    ''' entry of TortenixFormItemType_Formatted.
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType As Byte Implements ILKTortenixFormItemViewModel.TortenixFormItemType
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If Me.LKTortenixFormItemModel Is Nothing Then Return 1
            Return Me.LKTortenixFormItemModel.TortenixFormItemType
        End Get
    End Property
    ''' <summary>
    ''' A True result from UserGetFormattedValue skips the table entirely. Otherwise codes 1 to 9
    ''' map to fixed English names: a model value of 3 gives "Text Box Single Line", and 0 or
    ''' anything from 10 up gives an empty string. Unlike the captions, these names are not passed
    ''' through Language.
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType_Formatted As String
        Get
            Dim _formatted As String = ""
            If Not UserGetFormattedValue("TortenixFormItemType", _formatted) Then
                Select Case TortenixFormItemType
                    Case 1
                        _formatted = "Label "
                    Case 2
                        _formatted = "Numeric"
                    Case 3
                        _formatted = "Text Box Single Line"
                    Case 4
                        _formatted = "Text Box Multi Line"
                    Case 5
                        _formatted = "Date Value"
                    Case 6
                        _formatted = "Email"
                    Case 7
                        _formatted = "CheckBox"
                    Case 8
                        _formatted = "CheckBox And Text"
                    Case 9
                        _formatted = "Dropdown"
                    Case Else
                        _formatted = ""
                End Select
            End If
            Return _formatted
        End Get
    End Property
    Public ReadOnly Property TortenixFormItemType_Label As String
        Get
            Dim _LabelValue As String = ""
            If Not UserGetLabelDsc("TortenixFormItemType", _LabelValue) Then
                _LabelValue = Language.GetLanguageString("TortenixFormItemType", "Tortenix Form Item Type")
            End If
            Return _LabelValue
        End Get
    End Property
    ''' <summary>
    ''' Same mapping as TortenixFormItem_Visible. ConditionalShow does not inspect the type code, so
    ''' a code of 0 is still shown.
    ''' </summary>
    Public ReadOnly Property TortenixFormItemType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TortenixFormItemType")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ConditionalShow
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Typed Byte, so the value this property exposes ranges from 0 to 255. The placeholder is 1 in
    ''' design mode or without a model.
    ''' </summary>
    Public ReadOnly Property SequenceNo As Byte Implements ILKTortenixFormItemViewModel.SequenceNo
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If Me.LKTortenixFormItemModel Is Nothing Then Return 1
            Return Me.LKTortenixFormItemModel.SequenceNo
        End Get
    End Property

    Public ReadOnly Property SequenceNo_Label As String
        Get
            Dim _LabelValue As String = ""
            If Not UserGetLabelDsc("SequenceNo", _LabelValue) Then
                _LabelValue = Language.GetLanguageString("SequenceNo", "Sequence No")
            End If
            Return _LabelValue
        End Get
    End Property
    ''' <summary>
    ''' ConditionalShow shows SequenceNo whatever its value, unlike the Min/Max fields, which hide
    ''' on zero.
    ''' </summary>
    Public ReadOnly Property SequenceNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SequenceNo")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ConditionalShow
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode and a missing model both give "(Label Value)". That text is not empty, so
    ''' Label_Visible under ConditionalShow shows the field in previews.
    ''' </summary>
    Public ReadOnly Property Label As String Implements ILKTortenixFormItemViewModel.Label
        Get
            If Bootstrapper.isDesignMode Then Return "(Label Value)"
            If Me.LKTortenixFormItemModel Is Nothing Then Return "(Label Value)"
            Return Me.LKTortenixFormItemModel.Label
        End Get
    End Property

    Public ReadOnly Property Label_Label As String
        Get
            Dim _LabelValue As String = ""
            If Not UserGetLabelDsc("Label", _LabelValue) Then
                _LabelValue = Language.GetLanguageString("Label", "Label")
            End If
            Return _LabelValue
        End Get
    End Property
    ''' <summary>
    ''' Under ConditionalShow the flag follows the content: an empty Label hides the field and any
    ''' other text shows it. In Visual Basic a Nothing string compares equal to "", so a model Label
    ''' of Nothing also hides it.
    ''' </summary>
    Public ReadOnly Property Label_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Label")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ConditionalShow
                    If Label = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubLabel As String Implements ILKTortenixFormItemViewModel.SubLabel
        Get
            If Bootstrapper.isDesignMode Then Return "(SubLabel Value)"
            If Me.LKTortenixFormItemModel Is Nothing Then Return "(SubLabel Value)"
            Return Me.LKTortenixFormItemModel.SubLabel
        End Get
    End Property

    Public ReadOnly Property SubLabel_Label As String
        Get
            Dim _LabelValue As String = ""
            If Not UserGetLabelDsc("SubLabel", _LabelValue) Then
                _LabelValue = Language.GetLanguageString("SubLabel", "Sub Label")
            End If
            Return _LabelValue
        End Get
    End Property
    ''' <summary>
    ''' Same content test as Label_Visible, applied to SubLabel text.
    ''' </summary>
    Public ReadOnly Property SubLabel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubLabel")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ConditionalShow
                    If SubLabel = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The placeholder 1 is non-zero, so MinValue_Visible stays True in previews under
    ''' ConditionalShow.
    ''' </summary>
    Public ReadOnly Property MinValue As Integer Implements ILKTortenixFormItemViewModel.MinValue
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If Me.LKTortenixFormItemModel Is Nothing Then Return 1
            Return Me.LKTortenixFormItemModel.MinValue
        End Get
    End Property

    Public ReadOnly Property MinValue_Label As String
        Get
            Dim _LabelValue As String = ""
            If Not UserGetLabelDsc("MinValue", _LabelValue) Then
                _LabelValue = Language.GetLanguageString("MinValue", "Min Value")
            End If
            Return _LabelValue
        End Get
    End Property
    ''' <summary>
    ''' Under ConditionalShow only zero hides the field, and any other value, negatives included,
    ''' shows it. For example, MinValue 0 gives False, while -5 or 10 gives True.
    ''' </summary>
    Public ReadOnly Property MinValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinValue")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ConditionalShow
                    If MinValue = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MaxValue As Integer Implements ILKTortenixFormItemViewModel.MaxValue
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If Me.LKTortenixFormItemModel Is Nothing Then Return 1
            Return Me.LKTortenixFormItemModel.MaxValue
        End Get
    End Property

    Public ReadOnly Property MaxValue_Label As String
        Get
            Dim _LabelValue As String = ""
            If Not UserGetLabelDsc("MaxValue", _LabelValue) Then
                _LabelValue = Language.GetLanguageString("MaxValue", "Max Value")
            End If
            Return _LabelValue
        End Get
    End Property
    ''' <summary>
    ''' Same zero test as MinValue_Visible, applied independently: MaxValue 0 hides under
    ''' ConditionalShow even when MinValue is shown.
    ''' </summary>
    Public ReadOnly Property MaxValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MaxValue")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ConditionalShow
                    If MaxValue = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returned as stored text; nothing in this class compiles it or checks it as a pattern.
    ''' </summary>
    Public ReadOnly Property ValidRegex As String Implements ILKTortenixFormItemViewModel.ValidRegex
        Get
            If Bootstrapper.isDesignMode Then Return "(ValidRegex Value)"
            If Me.LKTortenixFormItemModel Is Nothing Then Return "(ValidRegex Value)"
            Return Me.LKTortenixFormItemModel.ValidRegex
        End Get
    End Property

    Public ReadOnly Property ValidRegex_Label As String
        Get
            Dim _LabelValue As String = ""
            If Not UserGetLabelDsc("ValidRegex", _LabelValue) Then
                _LabelValue = Language.GetLanguageString("ValidRegex", "Valid Regex")
            End If
            Return _LabelValue
        End Get
    End Property
    ''' <summary>
    ''' Under ConditionalShow the field is hidden when the pattern text is empty and shown
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property ValidRegex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ValidRegex")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ConditionalShow
                    If ValidRegex = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returned as stored text; nothing in this class evaluates it.
    ''' </summary>
    Public ReadOnly Property ValidFormula As String Implements ILKTortenixFormItemViewModel.ValidFormula
        Get
            If Bootstrapper.isDesignMode Then Return "(ValidFormula Value)"
            If Me.LKTortenixFormItemModel Is Nothing Then Return "(ValidFormula Value)"
            Return Me.LKTortenixFormItemModel.ValidFormula
        End Get
    End Property

    Public ReadOnly Property ValidFormula_Label As String
        Get
            Dim _LabelValue As String = ""
            If Not UserGetLabelDsc("ValidFormula", _LabelValue) Then
                _LabelValue = Language.GetLanguageString("ValidFormula", "Valid Formula")
            End If
            Return _LabelValue
        End Get
    End Property
    ''' <summary>
    ''' Under ConditionalShow the field is hidden when the formula text is empty and shown
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property ValidFormula_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ValidFormula")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ConditionalShow
                    If ValidFormula = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MaxChar As Integer Implements ILKTortenixFormItemViewModel.MaxChar
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If Me.LKTortenixFormItemModel Is Nothing Then Return 1
            Return Me.LKTortenixFormItemModel.MaxChar
        End Get
    End Property

    Public ReadOnly Property MaxChar_Label As String
        Get
            Dim _LabelValue As String = ""
            If Not UserGetLabelDsc("MaxChar", _LabelValue) Then
                _LabelValue = Language.GetLanguageString("MaxChar", "Max Char")
            End If
            Return _LabelValue
        End Get
    End Property
    ''' <summary>
    ''' Zero test as with MinValue: MaxChar 0 hides the field under ConditionalShow, and 50 shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property MaxChar_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MaxChar")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ConditionalShow
                    If MaxChar = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MinChar As Integer Implements ILKTortenixFormItemViewModel.MinChar
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If Me.LKTortenixFormItemModel Is Nothing Then Return 1
            Return Me.LKTortenixFormItemModel.MinChar
        End Get
    End Property

    Public ReadOnly Property MinChar_Label As String
        Get
            Dim _LabelValue As String = ""
            If Not UserGetLabelDsc("MinChar", _LabelValue) Then
                _LabelValue = Language.GetLanguageString("MinChar", "Min Char")
            End If
            Return _LabelValue
        End Get
    End Property
    ''' <summary>
    ''' MinChar 0 hides the field under ConditionalShow, and 1 or more shows it. With the
    ''' placeholder 1, previews show it.
    ''' </summary>
    Public ReadOnly Property MinChar_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinChar")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.NeverShow
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.ConditionalShow
                    If MinChar = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Prefers the text from GetAbbrv. Only when that is empty is an abbreviation derived from
    ''' DisplayName by CoreFunctions.GetAbbreviation, so the result also depends on GetDisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim _abbrDsc As String = GetAbbrv()
            If _abbrDsc = "" Then
                _abbrDsc = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return _abbrDsc
        End Get
    End Property
    ''' <summary>
    ''' Returns GetDisplayName unchanged. Nothing here reads the model, so the display text comes
    ''' from GetDisplayName alone.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim _name As String = GetDisplayName()

            Return _name
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Loads one record by ID through a proxy created for this call. On failure the reply is
    ''' converted with ToServerReplyContext and returned, and the current model is left in place. On
    ''' success the reply's Model replaces LKTortenixFormItemModel and a new ServerReplyContext is
    ''' returned.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim _Proxy As New TortenixFormItemProxy
        Dim _vmReply = Await _Proxy.TortenixFormItemLookupItemAsync(ID, False)
        If Not _vmReply.Success Then Return _vmReply.ToServerReplyContext
        LKTortenixFormItemModel = _vmReply.Model

        Return New ServerReplyContext
    End Function

End Class
