' Wraps one vision observation question record for data binding. It passes the question number,
' category, description, explanation, eight answer texts and eight answer point values straight
' through from the model held in the inherited LKBaseModel. Each value has a _Label property,
' which takes a user-defined label or else a language string, and a _Visible property, which turns
' the user visibility setting for that field key into a Boolean. Every value getter checks design
' mode first and then whether a model is present, and returns fixed literals in either case. The
' model arrives through the LKVisionObservationQuestionModel setter or through
' EnsureItemLoadedAsync, which fetches it by ID only when none is held yet.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The class declares no fields of its own. All its state is the model stored in the inherited
''' LKBaseModel, so every property below is recomputed on each read and reflects the model as it is
''' at that moment.
''' </summary>
Public Class LKVisionObservationQuestionViewModel : Inherits LKBaseViewModel : Implements ILKVisionObservationQuestionViewModel


    ''' <summary>
    ''' Typed access to the inherited LKBaseModel. The getter hands back the base value as this
    ''' model type, so it relies on the base holding an LKVisionObservationQuestionModel or Nothing.
    ''' </summary>
    Public Property LKVisionObservationQuestionModel As LKVisionObservationQuestionModel Implements ILKVisionObservationQuestionViewModel.LKVisionObservationQuestionModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(value As LKVisionObservationQuestionModel)
            ' Storing into the base property keeps the ID, Archive and DisplayName overrides,
            ' which read back through this property, in step with the typed accessor.
            Me.LKBaseModel = value
            ' This setter raises a notification only under this property's name and raises none
            ' itself for derived values such as Answer1 or Answer1_Visible.
            RaisePropertyChanged("LKVisionObservationQuestionModel")
        End Set
    End Property


    ''' <summary>
    ''' Overrides the base ID with the model's ID. Design mode is tested before the null check, so
    ''' the designer never reaches the model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and a missing model both yield the same Guid parsed from the literal, so
            ' a caller cannot tell those two cases apart by ID alone.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKVisionObservationQuestionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationQuestionModel.ID
        End Get
    End Property




    ''' <summary>
    ''' Caption label for the question as a whole. Its key, VisionObservationQuestion, has no value
    ''' property in this class, only this label and VisionObservationQuestion_Visible.
    ''' </summary>
    Public ReadOnly Property VisionObservationQuestion_Label As String
        Get
            Dim _label As String = ""
            ' UserGetLabelDsc is relied on to fill _label when it returns True. When it returns
            ' False, the language lookup for the same key is used with the English text as its
            ' default, so a user label always takes priority over the language string.
            If UserGetLabelDsc("VisionObservationQuestion", _label) = False Then Return XperiosLanguage.GetLanguageString("VisionObservationQuestion", "Vision Observation Question")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' Notspecified counts as shown here, so the caption appears unless a user rule returns Hide.
    ''' </summary>
    Public ReadOnly Property VisionObservationQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                ' Any enum value other than the three handled ones hides the field. A value later
                ' added to CheckVisibilityEnum therefore defaults to hidden here and in every
                ' other _Visible property of this class.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Description text of the question, read straight from the model. DisplayName also falls back
    ''' to it.
    ''' </summary>
    Public ReadOnly Property VisionObservationQuestionDsc As String Implements ILKVisionObservationQuestionViewModel.VisionObservationQuestionDsc
        Get
            ' The parenthesised text shows in the designer which binding a field carries. At
            ' runtime the same text comes back when no model is loaded yet.
            If Bootstrapper.IsDesignMode Then Return "(VisionObservationQuestionDsc Value)"
            If LKVisionObservationQuestionModel Is Nothing Then Return "(VisionObservationQuestionDsc Value)"
            Return LKVisionObservationQuestionModel.VisionObservationQuestionDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestionDsc_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("VisionObservationQuestionDsc", _label) = False Then Return XperiosLanguage.GetLanguageString("VisionObservationQuestionDsc", "Vision Observation Question")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' Unlike the Byte, Guid and Boolean fields, text fields with Notspecified visibility depend on
    ''' their own content.
    ''' </summary>
    Public ReadOnly Property VisionObservationQuestionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With Notspecified, the field shows only when the description is not empty. VB
                ' string equality treats Nothing as equal to an empty string, so a Nothing
                ' description hides it too. Example: with no model the getter returns
                ' "(VisionObservationQuestionDsc Value)", which is not empty, so the field shows.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If VisionObservationQuestionDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Question number as a Byte, so the model value lies between 0 and 255.
    ''' </summary>
    Public ReadOnly Property VisionObservationQuestionNo As Byte Implements ILKVisionObservationQuestionViewModel.VisionObservationQuestionNo
        Get
            ' Design mode and a missing model both give 1, not 0.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKVisionObservationQuestionModel Is Nothing Then Return 1
            Return LKVisionObservationQuestionModel.VisionObservationQuestionNo
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestionNo_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("VisionObservationQuestionNo", _label) = False Then Return XperiosLanguage.GetLanguageString("VisionObservationQuestionNo", "Vision Observation Question No")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' Numeric fields have no content test, so Notspecified shows them whatever their value,
    ''' including 0.
    ''' </summary>
    Public ReadOnly Property VisionObservationQuestionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationQuestionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Category Guid of the question, passed through from the model. It falls back to the same Guid
    ''' literal as ID in design mode or when no model is loaded.
    ''' </summary>
    Public ReadOnly Property VisionObservationCategory As Guid Implements ILKVisionObservationQuestionViewModel.VisionObservationCategory
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKVisionObservationQuestionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationQuestionModel.VisionObservationCategory
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("VisionObservationCategory", _label) = False Then Return XperiosLanguage.GetLanguageString("VisionObservationCategory", "Vision Observation Category")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' Shown unless the user rule says Hide or returns an unhandled enum value; the Guid value
    ''' itself is never tested.
    ''' </summary>
    Public ReadOnly Property VisionObservationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Free-text explanation attached to the question, passed through from the model.
    ''' </summary>
    Public ReadOnly Property QuestionExplanation As String Implements ILKVisionObservationQuestionViewModel.QuestionExplanation
        Get
            If Bootstrapper.IsDesignMode Then Return "(QuestionExplanation Value)"
            If LKVisionObservationQuestionModel Is Nothing Then Return "(QuestionExplanation Value)"
            Return LKVisionObservationQuestionModel.QuestionExplanation
        End Get
    End Property
    Public ReadOnly Property QuestionExplanation_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("QuestionExplanation", _label) = False Then Return XperiosLanguage.GetLanguageString("QuestionExplanation", "Question Explanation")
            Return _label
        End Get
    End Property
    Public ReadOnly Property QuestionExplanation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuestionExplanation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With Notspecified, an empty or Nothing explanation hides the field, so questions
                ' without an explanation leave no blank row.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If QuestionExplanation = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' First of eight answer texts, Answer1 to Answer8. Each takes its value from the model and
    ''' uses the key AnswerN for both its label and its visibility.
    ''' </summary>
    Public ReadOnly Property Answer1 As String Implements ILKVisionObservationQuestionViewModel.Answer1
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer1 Value)"
            If LKVisionObservationQuestionModel Is Nothing Then Return "(Answer1 Value)"
            Return LKVisionObservationQuestionModel.Answer1
        End Get
    End Property
    Public ReadOnly Property Answer1_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer1", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer1", "Answer 1")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Example: a question with three answers has empty Answer4 to Answer8, so under
                ' Notspecified only Answer1 to Answer3 are visible unless a user rule forces Show.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Answer1 = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Second answer text, with the same pass-through and fallback rules as Answer1.
    ''' </summary>
    Public ReadOnly Property Answer2 As String Implements ILKVisionObservationQuestionViewModel.Answer2
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer2 Value)"
            If LKVisionObservationQuestionModel Is Nothing Then Return "(Answer2 Value)"
            Return LKVisionObservationQuestionModel.Answer2
        End Get
    End Property
    Public ReadOnly Property Answer2_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer2", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer2", "Answer 2")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Same content test as Answer1: hidden under Notspecified when Answer2 is empty or
                ' Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Answer2 = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Third answer text; with no model it returns its own parenthesised literal, so it counts as
    ''' non-empty for visibility.
    ''' </summary>
    Public ReadOnly Property Answer3 As String Implements ILKVisionObservationQuestionViewModel.Answer3
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer3 Value)"
            If LKVisionObservationQuestionModel Is Nothing Then Return "(Answer3 Value)"
            Return LKVisionObservationQuestionModel.Answer3
        End Get
    End Property
    Public ReadOnly Property Answer3_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer3", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer3", "Answer 3")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Answer3 = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Fourth answer text, read from the model's Answer4.
    ''' </summary>
    Public ReadOnly Property Answer4 As String Implements ILKVisionObservationQuestionViewModel.Answer4
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer4 Value)"
            If LKVisionObservationQuestionModel Is Nothing Then Return "(Answer4 Value)"
            Return LKVisionObservationQuestionModel.Answer4
        End Get
    End Property
    Public ReadOnly Property Answer4_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer4", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer4", "Answer 4")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Answer4 = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Fifth answer text, read from the model's Answer5.
    ''' </summary>
    Public ReadOnly Property Answer5 As String Implements ILKVisionObservationQuestionViewModel.Answer5
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer5 Value)"
            If LKVisionObservationQuestionModel Is Nothing Then Return "(Answer5 Value)"
            Return LKVisionObservationQuestionModel.Answer5
        End Get
    End Property
    Public ReadOnly Property Answer5_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer5", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer5", "Answer 5")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Answer5 = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Sixth answer text, read from the model's Answer6.
    ''' </summary>
    Public ReadOnly Property Answer6 As String Implements ILKVisionObservationQuestionViewModel.Answer6
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer6 Value)"
            If LKVisionObservationQuestionModel Is Nothing Then Return "(Answer6 Value)"
            Return LKVisionObservationQuestionModel.Answer6
        End Get
    End Property
    Public ReadOnly Property Answer6_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer6", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer6", "Answer 6")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Answer6 = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Seventh answer text, read from the model's Answer7.
    ''' </summary>
    Public ReadOnly Property Answer7 As String Implements ILKVisionObservationQuestionViewModel.Answer7
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer7 Value)"
            If LKVisionObservationQuestionModel Is Nothing Then Return "(Answer7 Value)"
            Return LKVisionObservationQuestionModel.Answer7
        End Get
    End Property
    Public ReadOnly Property Answer7_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer7", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer7", "Answer 7")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Answer7 = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Last answer text. There is no ninth slot, so a question shown through this class carries at
    ''' most eight answers.
    ''' </summary>
    Public ReadOnly Property Answer8 As String Implements ILKVisionObservationQuestionViewModel.Answer8
        Get
            If Bootstrapper.IsDesignMode Then Return "(Answer8 Value)"
            If LKVisionObservationQuestionModel Is Nothing Then Return "(Answer8 Value)"
            Return LKVisionObservationQuestionModel.Answer8
        End Get
    End Property
    Public ReadOnly Property Answer8_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer8", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer8", "Answer 8")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Answer8 = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Points for Answer1, a Byte from 0 to 255. It gives 1 in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property Answer1Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer1Points
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKVisionObservationQuestionModel Is Nothing Then Return 1
            Return LKVisionObservationQuestionModel.Answer1Points
        End Get
    End Property
    Public ReadOnly Property Answer1Points_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer1Points", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer1Points", "Answer 1 Points")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer1Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer1Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Point fields show under Notspecified even when the matching answer text is
                ' empty, because the two keys are checked independently. For example,
                ' Answer5Points can be visible while Answer5 is hidden.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Points for Answer2, with the same 1 fallback as Answer1Points.
    ''' </summary>
    Public ReadOnly Property Answer2Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer2Points
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKVisionObservationQuestionModel Is Nothing Then Return 1
            Return LKVisionObservationQuestionModel.Answer2Points
        End Get
    End Property
    Public ReadOnly Property Answer2Points_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer2Points", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer2Points", "Answer 2 Points")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer2Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer2Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Points for Answer3, passed through from the model.
    ''' </summary>
    Public ReadOnly Property Answer3Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer3Points
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKVisionObservationQuestionModel Is Nothing Then Return 1
            Return LKVisionObservationQuestionModel.Answer3Points
        End Get
    End Property
    Public ReadOnly Property Answer3Points_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer3Points", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer3Points", "Answer 3 Points")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer3Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer3Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Points for Answer4, passed through from the model.
    ''' </summary>
    Public ReadOnly Property Answer4Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer4Points
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKVisionObservationQuestionModel Is Nothing Then Return 1
            Return LKVisionObservationQuestionModel.Answer4Points
        End Get
    End Property
    Public ReadOnly Property Answer4Points_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer4Points", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer4Points", "Answer 4 Points")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer4Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer4Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Points for Answer5, passed through from the model.
    ''' </summary>
    Public ReadOnly Property Answer5Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer5Points
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKVisionObservationQuestionModel Is Nothing Then Return 1
            Return LKVisionObservationQuestionModel.Answer5Points
        End Get
    End Property
    Public ReadOnly Property Answer5Points_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer5Points", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer5Points", "Answer 5 Points")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer5Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer5Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Points for Answer6, passed through from the model.
    ''' </summary>
    Public ReadOnly Property Answer6Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer6Points
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKVisionObservationQuestionModel Is Nothing Then Return 1
            Return LKVisionObservationQuestionModel.Answer6Points
        End Get
    End Property
    Public ReadOnly Property Answer6Points_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer6Points", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer6Points", "Answer 6 Points")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer6Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer6Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Points for Answer7, passed through from the model.
    ''' </summary>
    Public ReadOnly Property Answer7Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer7Points
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKVisionObservationQuestionModel Is Nothing Then Return 1
            Return LKVisionObservationQuestionModel.Answer7Points
        End Get
    End Property
    Public ReadOnly Property Answer7Points_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer7Points", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer7Points", "Answer 7 Points")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer7Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer7Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Points for Answer8, the last of the point fields, paired with Answer8.
    ''' </summary>
    Public ReadOnly Property Answer8Points As Byte Implements ILKVisionObservationQuestionViewModel.Answer8Points
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKVisionObservationQuestionModel Is Nothing Then Return 1
            Return LKVisionObservationQuestionModel.Answer8Points
        End Get
    End Property
    Public ReadOnly Property Answer8Points_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Answer8Points", _label) = False Then Return XperiosLanguage.GetLanguageString("Answer8Points", "Answer 8 Points")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Answer8Points_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Answer8Points")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Overrides the base Archive flag with the model's value. It reports False in design mode or
    ''' when no model is loaded.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If LKVisionObservationQuestionModel Is Nothing Then Return False
            Return LKVisionObservationQuestionModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc("Archive", _label) = False Then Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' The archive flag is shown under Notspecified whether it is True or False.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Display name from the base GetDisplayName, falling back to the question description when
    ''' that is empty.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim _displayname As String = Me.GetDisplayName
            ' Example: GetDisplayName returns "" and the model description is "Pupil reaction", so
            ' DisplayName is "Pupil reaction". With no model it becomes
            ' "(VisionObservationQuestionDsc Value)". VB equality also treats a Nothing result as
            ' empty here.
            If _displayname = "" Then _displayname = VisionObservationQuestionDsc
            Return _displayname
        End Get
    End Property


    ''' <summary>
    ''' Loads the model on demand. It returns the converted server reply on failure, or a new
    ''' ServerReplyContext when the model was already present or has just been loaded.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' Only a view model with no model triggers a fetch. A model already held is kept, and the
        ' ID argument is then not compared with it.
        If LKVisionObservationQuestionModel Is Nothing Then
            ' A new proxy is created for each call. The awaited result supplies Success, Model and
            ' ToServerReplyContext, which the next lines use.
            Dim _replyserverLKModel = Await (New VisionObservationQuestionProxy).VisionObservationQuestionLookupItemAsync(ID)
            ' On failure the model stays Nothing, so every property keeps returning its fixed
            ' literal, and the caller gets the server reply to inspect.
            If _replyserverLKModel.Success = False Then Return _replyserverLKModel.ToServerReplyContext
            ' Assigning through the typed property stores the model in LKBaseModel and raises the
            ' change notification, so bound views can re-read.
            Me.LKVisionObservationQuestionModel = _replyserverLKModel.Model
        End If
        ' Both the already-loaded and the just-loaded paths end here with a newly created reply
        ' context.
        Return New ServerReplyContext
    End Function
End Class
