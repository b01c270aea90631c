' Presents one QnAModel knowledge-base entry as bindable properties: an answer, a list of question
' strings and category metadata, plus labels and tooltips from XperiosLanguage.GetLanguageString.
' Edits pass through ChangePropertyValue, raise change notifications and call MarkAsModified,
' which advances ObjectState and sets the owning KBManagerViewModel's Modified flag. Question
' editing works through SelectedIndex, which picks an entry of ItemModel.Questions, and
' SelectedQuestion, which reads and writes that entry. Contact categories are bit flags in
' Metadata.ContactCategory, set and cleared one at a time by the *_Checked properties.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class QnAViewModel
    Inherits BaseViewModel

    ''' <summary>
    ''' Held only so the Mark methods can raise the manager's Modified flag; the constructor sets it
    ''' once.
    ''' </summary>
    Private ReadOnly KBManagerViewModel As KBManagerViewModel

    ''' <summary>
    ''' No argument is checked; ObjectState stays Unchanged until one of the Mark methods runs.
    ''' </summary>
    Public Sub New(KBManagerViewModel As KBManagerViewModel, QnAModel As QnAModel)
        Me.ItemModel = QnAModel
        Me.KBManagerViewModel = KBManagerViewModel
    End Sub

    Public Property ItemModel As QnAModel

    Public Property ID As Integer
        Get
            Return ItemModel?.Id
        End Get
        Set(value As Integer)
            ' Unlike Answer, a changed ID raises its notification but does not call
            ' MarkAsModified, so ObjectState and the manager's Modified flag stay as they were.
            If ChangePropertyValue(ItemModel.Id, value, "ID") Then RaisePropertyChanged("ID")
        End Set
    End Property

    Public ReadOnly Property ID_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("QuestionID", "QuestionID")
        End Get
    End Property

    Public ReadOnly Property ID_Visible As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property ID_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("QuestionID_ToolTip", "See the QuestionID for the question")
        End Get
    End Property

    Public Property Answer As String
        Get
            Return ItemModel.Answer
        End Get
        Set(value As String)
            ' In a single-line If, statements joined by a colon all belong to Then, so
            ' MarkAsModified runs only when ChangePropertyValue reports a change.
            If ChangePropertyValue(ItemModel.Answer, value, "Answer") Then RaisePropertyChanged("Answer") : MarkAsModified()
        End Set
    End Property

    Public ReadOnly Property Answer_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Answer", "Answer")
        End Get
    End Property

    Public ReadOnly Property Answer_Visible As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Answer_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Answer_ToolTip", "Enter the answers for your question(s)")
        End Get
    End Property

    Public ReadOnly Property Questions As ObservableCollection(Of String)
        Get
            ' A fresh copy is built on every read, so adding to or removing from the returned
            ' collection never changes ItemModel.Questions; edits go through SelectedQuestion, and
            ' RefreshQuestions makes bindings read a new copy.
            Dim questionBlocks As New ObservableCollection(Of String)
            If ItemModel IsNot Nothing Then
                For Each block In ItemModel.Questions
                    questionBlocks.Add(block)
                Next
                Return questionBlocks
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Questions_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Questions", "Questions")
        End Get
    End Property

    Public ReadOnly Property Questions_Visible As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Questions_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Question_ToolTip", "Enter question to search for")
        End Get
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property

    Public ReadOnly Property MasterKB As Boolean
        Get
            ' True only when Metadata.Customer is exactly the text Guid.Empty.ToString produces;
            ' unlike ContactCategoryFormatted, this reads Metadata without a Nothing check.
            Return ItemModel.Metadata.Customer = Guid.Empty.ToString
        End Get
    End Property


    Public ReadOnly Property PrimaryQuestion As String
        Get
            ' Each mention of Questions builds a new copy, so this can copy the list up to three
            ' times; the result is the first entry, or an empty string when there is no model or
            ' no question.
            If Questions IsNot Nothing AndAlso Questions.Count > 0 Then
                Return Questions.FirstOrDefault
            Else
                Return ""
            End If


        End Get
    End Property

    Public ReadOnly Property AdditionalQuestions As IEnumerable(Of String)
        Get
            ' Filters by text, not position: every entry equal to the primary question is dropped,
            ' so questions A, B, A yield only B. Where is deferred, so PrimaryQuestion is
            ' recomputed for each element as the result is enumerated.
            Return Questions.Where(Function(x) x <> PrimaryQuestion)
        End Get
    End Property

    Public ReadOnly Property AdditionalQuestionsExpanderVisible As Boolean
        Get
            ' Count enumerates the filtered sequence again on every read.
            Return AdditionalQuestions.Count > 0
        End Get
    End Property

    Private m_SchoolCentre_Checked As Boolean

    Public Property SelectedQuestion As String
        Get
            ' -1, or an index past the end of ItemModel.Questions, means no selection. Any other
            ' value indexes ItemModel.Questions directly.
            If SelectedIndex = -1 OrElse SelectedIndex >= ItemModel.Questions.Count Then Return Nothing
            Return ItemModel.Questions(SelectedIndex)
        End Get
        Set(value As String)
            ' The new text is written straight into ItemModel.Questions at SelectedIndex, so the
            ' index must be valid here; the setter has no range check like the getter's.
            If ChangePropertyValue(ItemModel.Questions(SelectedIndex), value) Then
                RaisePropertyChanged("SelectedQuestion")
                ' Index 0 is what PrimaryQuestion returns, so its binding is told to re-read;
                ' RefreshQuestions then republishes the list while keeping the selection.
                If SelectedIndex = 0 Then RaisePropertyChanged("PrimaryQuestion")
                RefreshQuestions()
                MarkAsModified()
            End If
        End Set
    End Property

    Private m_SelectedIndex As Integer

    Public Property SelectedIndex As Integer
        Get
            Return m_SelectedIndex
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_SelectedIndex, value) Then
                ' SelectedQuestion is derived from the index, so both notifications go out
                ' whenever the index actually changes.
                RaisePropertyChanged("SelectedIndex")
                RaisePropertyChanged("SelectedQuestion")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Starts Unchanged and moves only through the Mark methods or direct assignment to
    ''' ObjectState.
    ''' </summary>
    Private m_ObjectState As DataEnums.ObjectStateEnum = DataEnums.ObjectStateEnum.Unchanged

    Public Property ObjectState As DataEnums.ObjectStateEnum
        Get
            Return m_ObjectState
        End Get
        Set(ByVal value As DataEnums.ObjectStateEnum)
            If ChangePropertyValue(m_ObjectState, value) Then
                RaisePropertyChanged("ObjectState")
            End If
        End Set
    End Property

    Public ReadOnly Property ContactCategoryFormatted As String
        Get
            Dim Formatted As String = ""

            If ItemModel?.Metadata Is Nothing Then Return Formatted

            ' Flags are tested in a fixed order, Teacher, Booker, Pupil, School, User, and each
            ' set flag appends its text through CombineWithComma; Teacher plus School gives the
            ' Teacher text then the School text, and no set flag gives an empty string. Booker
            ' alone contributes three words joined by slashes.
            If (ItemModel.Metadata.ContactCategory And ContactModel.ContactCategoryEnum.Teacher) > 0 Then Formatted = Formatted.CombineWithComma(XperiosLanguage.GetLanguageString("Teacher", "Teacher"))
            If (ItemModel.Metadata.ContactCategory And ContactModel.ContactCategoryEnum.Booker) > 0 Then Formatted = Formatted.CombineWithComma(XperiosLanguage.GetLanguageString("Booker", "Booker") & "/" & XperiosLanguage.GetLanguageString("Debtor", "Debtor") & "/" & XperiosLanguage.GetLanguageString("Parent", "Parent"))
            If (ItemModel.Metadata.ContactCategory And ContactModel.ContactCategoryEnum.Pupil) > 0 Then Formatted = Formatted.CombineWithComma(XperiosLanguage.GetLanguageString("Pupil", "Pupil"))
            If (ItemModel.Metadata.ContactCategory And ContactModel.ContactCategoryEnum.School) > 0 Then Formatted = Formatted.CombineWithComma(XperiosLanguage.GetLanguageString("School", "School"))
            If (ItemModel.Metadata.ContactCategory And ContactModel.ContactCategoryEnum.User) > 0 Then Formatted = Formatted.CombineWithComma(XperiosLanguage.GetLanguageString("User", "User"))

            Return Formatted
        End Get
    End Property

    Public Property Teacher_Checked As Boolean
        Get
            ' The masked Integer converts to Boolean, so any nonzero result, meaning the Teacher
            ' bit is set, reads as True.
            Return (ItemModel.Metadata.ContactCategory And ContactModel.ContactCategoryEnum.Teacher)
        End Get
        Set(value As Boolean)
            ' Or sets and And Not clears only this bit, leaving the other category flags
            ' untouched; the notification and MarkAsModified run even when the bit already had the
            ' requested value.
            If value Then
                ItemModel.Metadata.ContactCategory = ItemModel.Metadata.ContactCategory Or ContactModel.ContactCategoryEnum.Teacher
            Else
                ItemModel.Metadata.ContactCategory = ItemModel.Metadata.ContactCategory And Not ContactModel.ContactCategoryEnum.Teacher
            End If

            RaisePropertyChanged("Teacher_Checked")
            MarkAsModified()
        End Set
    End Property

    Public Property Booker_Checked As Boolean
        Get
            ' Same bit pattern as Teacher_Checked, applied to the Booker flag; the Pupil, School
            ' and User properties below repeat it for their own flags.
            Return (ItemModel.Metadata.ContactCategory And ContactModel.ContactCategoryEnum.Booker)
        End Get
        Set(value As Boolean)
            If value Then
                ItemModel.Metadata.ContactCategory = ItemModel.Metadata.ContactCategory Or ContactModel.ContactCategoryEnum.Booker
            Else
                ItemModel.Metadata.ContactCategory = ItemModel.Metadata.ContactCategory And Not ContactModel.ContactCategoryEnum.Booker
            End If

            RaisePropertyChanged("Booker_Checked")
            MarkAsModified()
        End Set
    End Property

    Public Property Pupil_Checked As Boolean
        Get
            Return (ItemModel.Metadata.ContactCategory And ContactModel.ContactCategoryEnum.Pupil)
        End Get
        Set(value As Boolean)
            If value Then
                ItemModel.Metadata.ContactCategory = ItemModel.Metadata.ContactCategory Or ContactModel.ContactCategoryEnum.Pupil
            Else
                ItemModel.Metadata.ContactCategory = ItemModel.Metadata.ContactCategory And Not ContactModel.ContactCategoryEnum.Pupil
            End If

            RaisePropertyChanged("Pupil_Checked")
            MarkAsModified()
        End Set
    End Property

    Public Property School_Checked As Boolean
        Get
            Return (ItemModel.Metadata.ContactCategory And ContactModel.ContactCategoryEnum.School)
        End Get
        Set(value As Boolean)
            If value Then
                ItemModel.Metadata.ContactCategory = ItemModel.Metadata.ContactCategory Or ContactModel.ContactCategoryEnum.School
            Else
                ItemModel.Metadata.ContactCategory = ItemModel.Metadata.ContactCategory And Not ContactModel.ContactCategoryEnum.School
            End If

            RaisePropertyChanged("School_Checked")
            MarkAsModified()
        End Set
    End Property

    Public Property User_Checked As Boolean
        Get
            Return (ItemModel.Metadata.ContactCategory And ContactModel.ContactCategoryEnum.User)
        End Get
        Set(value As Boolean)
            If value Then
                ItemModel.Metadata.ContactCategory = ItemModel.Metadata.ContactCategory Or ContactModel.ContactCategoryEnum.User
            Else
                ItemModel.Metadata.ContactCategory = ItemModel.Metadata.ContactCategory And Not ContactModel.ContactCategoryEnum.User
            End If

            RaisePropertyChanged("User_Checked")
            MarkAsModified()
        End Set
    End Property

    Public ReadOnly Property SpreadsheetFormatQuestions As String
        Get
            Dim Formatted As String = ""

            ' Puts vbNewLine between entries and none after the last, so questions A and B give A,
            ' a line break, then B.
            For Each Question As String In Questions
                If Formatted = "" Then
                    Formatted &= Question
                Else
                    Formatted &= vbNewLine & Question
                End If
            Next

            Return Formatted
        End Get
    End Property

    Public ReadOnly Property User_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("User", "User")
        End Get
    End Property

    Public ReadOnly Property Teacher_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Teacher", "Teacher")
        End Get
    End Property

    Public ReadOnly Property Booker_Label As String
        Get
            ' One combined key labels the checkbox, whereas ContactCategoryFormatted builds the
            ' same text from three separate keys.
            Return XperiosLanguage.GetLanguageString("BookerParentDebtor", "Booker/Debtor/Parent")
        End Get
    End Property

    Public ReadOnly Property Pupil_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Pupil", "Pupil")
        End Get
    End Property

    Public ReadOnly Property School_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("School", "School")
        End Get
    End Property

    Public Sub RefreshQuestions()
        ' A bound list reacting to the Questions notification may reset SelectedIndex; reassigning
        ' the saved value puts the selection back, and if it had moved, the setter re-raises
        ' SelectedIndex and SelectedQuestion.
        Dim savedIndex = SelectedIndex
        RaisePropertyChanged("Questions")
        SelectedIndex = savedIndex
    End Sub


    Public Sub MarkAsDeleted()
        ' Sets Deleted whatever the earlier state, including Added, and sets the manager's
        ' Modified flag.
        ObjectState = DataEnums.ObjectStateEnum.Deleted
        KBManagerViewModel.Modified = True
    End Sub

    Public Sub MarkAsModified()
        ' Only Unchanged moves to Modified; an Added or Deleted item keeps its state, so a new
        ' entry edited before saving remains Added.
        If ObjectState = DataEnums.ObjectStateEnum.Unchanged Then ObjectState = DataEnums.ObjectStateEnum.Modified
        KBManagerViewModel.Modified = True
    End Sub

    Public Sub MarkAsAdded()
        ' Unlike the other two Mark methods, this leaves KBManagerViewModel.Modified untouched.
        ObjectState = DataEnums.ObjectStateEnum.Added
    End Sub
End Class
