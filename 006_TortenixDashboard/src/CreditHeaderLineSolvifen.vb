''' <summary>
''' Line supporting the Credit header only
''' </summary>
''' <remarks></remarks>
Friend Class CreditHeaderLineSolvifen
    Inherits HeaderLineBaseSolvifen

#Region " Contructor "
    Public Sub New()
        ' Credits keep the base Outstanding of 0.0, so their BACS column is 0.00.
        MyBase.New("CREDIT", "CREDIT")

        ' Make sure SOURCE REF is filled
        SourceRef = "TBA"
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Credit Date
    ''' </summary>
    ''' <remarks></remarks>
    Public WriteOnly Property CreditDate As DateTime
        Set(ByVal value As DateTime)
            TransDate = value
        End Set
    End Property

    ''' <summary>
    ''' Credit No
    ''' </summary>
    ''' <remarks></remarks>
    Public WriteOnly Property CreditNo As Integer
        Set(ByVal value As Integer)
            TransNo = value
        End Set
    End Property

    ''' <summary>
    ''' Credit Total value
    ''' </summary>
    ''' <remarks></remarks>
    Public WriteOnly Property CreditTotal() As Double
        Set(ByVal Value As Double)
            TransTotal = Value
        End Set
    End Property

#End Region

End Class
