' Holds one language row with a Guid key, a code and a description; ILKRowBaseModel's ID returns
' the Language Guid.
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class LKLanguageModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    'Used in   LK Row Model
    ' to Return default Values
    Public Sub New()

    End Sub

#Region "Data Methods"

    Public Property Language As Guid
    ''' <summary>
    ''' LanguageCode is plain text, with no format or length enforced here.
    ''' </summary>
    Public Property LanguageCode As String
    Public Property LanguageDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


#End Region


    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Language
        End Get
    End Property


End Class
