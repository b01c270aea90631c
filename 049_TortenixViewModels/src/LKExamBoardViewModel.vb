' Wraps one exam board lookup model for data binding. ID, name and archive flag are read from
' LKExamBoardModel, and fixed values are returned in design mode or while no model is set. Each
' field also has a label property and a visibility property: the label comes from a user label
' description when UserGetLabelDsc finds one and otherwise from the language table with an English
' default, and visibility is mapped from UserCodeCheckVisibility. DisplayName and AbbrvDsc fall
' back from base-class results to the board name. GetItem fills the model from ExamBoardProxy by
' ID, so the properties read the new model only after it completes.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKExamBoardViewModel
    Inherits LKBaseViewModel
    Implements ILKExamBoardViewModel

#Region "RAB Model Properties"

    ''' <summary>
    ''' Source of the ID, name and archive values; it is Nothing until GetItem or
    ''' LKExamBoardViewModelCollection assigns it, and every model-backed getter checks for that.
    ''' </summary>
    Public Property LKExamBoardModel As LKExamBoardModel Implements ILKExamBoardViewModel.LKExamBoardModel

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            If (Bootstrapper.isDesignMode) OrElse (LKExamBoardModel Is Nothing) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamBoardModel.ID
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Label As String
        Get
            Dim retStr As String = ""

            ' UserGetLabelDsc fills retStr by reference and reports success; only when it returns
            ' False is the language string looked up, keyed by the field name with the English
            ' text as its default.
            If UserGetLabelDsc("ExamBoard", retStr) = False Then retStr = Language.GetLanguageString("ExamBoard", "Exam Board")

            Return retStr
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Visible As Boolean
        Get
            Dim Cvi = UserCodeCheckVisibility("ExamBoard")
            ' AlwaysHide gives False and AlwaysShow gives True; TestForHide also shows this field
            ' because no value test is made for it, and any other value hides it.
            Select Case Cvi
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TestForHide
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamBoardName As System.String Implements ILKExamBoardViewModel.ExamBoardName
        Get
            If (Bootstrapper.isDesignMode) OrElse (LKExamBoardModel Is Nothing) Then Return "(ExamBoardName Value)"
            Return LKExamBoardModel.ExamBoardName
        End Get
    End Property

    Public ReadOnly Property ExamBoardName_Label As String
        Get
            Dim retStr As String = ""
            If UserGetLabelDsc("ExamBoardName", retStr) = False Then retStr = Language.GetLanguageString("ExamBoardName", "Exam Board Name")
            Return retStr
        End Get
    End Property

    Public ReadOnly Property ExamBoardName_Visible As Boolean
        Get
            Dim Cvi = UserCodeCheckVisibility("ExamBoardName")
            Select Case Cvi
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TestForHide
                    ' TestForHide hides the name only when it is an empty string; in design mode
                    ' or with no model the getter returns fixed non-empty text, so the field stays
                    ' visible there.
                    If (Me.ExamBoardName = "") Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As System.Boolean
        Get
            ' Without a model the item counts as not archived, so the collection's archive filters
            ' keep it.
            If (Bootstrapper.isDesignMode) OrElse (LKExamBoardModel Is Nothing) Then Return False
            Return LKExamBoardModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim retStr As String = ""
            If UserGetLabelDsc("Archive", retStr) = False Then retStr = Language.GetLanguageString("Archive", "Archive")
            Return retStr
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim Cvi = UserCodeCheckVisibility("Archive")
            Select Case Cvi
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.TestForHide
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As System.String
        Get
            ' A non-empty result from GetAbbrv wins; otherwise the abbreviation is derived from
            ' DisplayName, which may itself have fallen back to ExamBoardName.
            Dim retStr As String = GetAbbrv()
            If retStr = "" Then
                retStr = CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If

            Return retStr
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As System.String
        Get
            ' Only an empty string from GetDisplayName triggers the fallback, so a base result of
            ' "" with board name "North" yields "North".
            Dim retStr As String = GetDisplayName()
            If retStr = "" Then
                retStr = ExamBoardName
            End If
            Return retStr
        End Get
    End Property

#End Region

#Region "ILKExamBoardViewModel Methods"

    ''' <summary>
    ''' Loads one board by ID through ExamBoardProxy and replaces LKExamBoardModel only when the
    ''' call succeeds.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim oExamBoardPrx As ExamBoardProxy
        Dim slModel As ServerLKModelReplyContext(Of LKExamBoardModel)

        oExamBoardPrx = New ExamBoardProxy
        slModel = Await oExamBoardPrx.ExamBoardLookupItemAsync(ID, False)

        ' On failure the current model is left unchanged and the proxy's reply is returned
        ' converted to a ServerReplyContext.
        If (slModel.Success = False) Then
            Return slModel.ToServerReplyContext
        End If

        Me.LKExamBoardModel = slModel.Model

        ' On success a new ServerReplyContext is returned rather than the proxy reply; the loaded
        ' data is kept on this instance, not in the reply.
        Return New ServerReplyContext
    End Function

#End Region

End Class
