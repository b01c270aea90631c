Imports System.IO

''' <summary>
''' Writes the DLINVH header record shared by invoices and credits. Subclasses fix only the type,
''' the status and which totals they set.
''' </summary>
Friend MustInherit Class HeaderLineBaseSolvifen
    Inherits Object

#Region " Contructor "
    ''' <summary>
    ''' Type and status are written as given and cannot be changed after construction.
    ''' </summary>
    Public Sub New(ByVal type As String, ByVal status As String)
        MyBase.New()

        ' Set constant values
        mType = type
        mStatus = status

        ' Set default values
        Outstanding = 0.0
        SourceRef = String.Empty

    End Sub
#End Region

#Region " Properties "

#Region " Dashnet Customer Code "
    Public Property AccountNo As String
#End Region

#Region " Trans Date "
    ''' <summary>
    ''' Payment date set on Invoice
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend Property TransDate As DateTime
#End Region

#Region " Trans No "
    ''' <summary>
    ''' Trans No
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend Property TransNo As Integer
#End Region

#Region " Trans Total "
    ''' <summary>
    ''' Total Net Value
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend Property TransTotal() As Double
#End Region

#Region " Outstanding "
    ''' <summary>
    ''' Current Outstanding Balance of Invoice (Total Invoice Amount - Balance Amount paid)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend Property Outstanding As Double
#End Region

#Region " Source Ref "
    Protected Friend Property SourceRef As String
#End Region

#End Region

#Region " IO - Write Line "
    Public Sub WriteLine(ByVal streamWriter As StreamWriter, ByVal delimiter As String, ByVal formatCurrency As String, ByVal formatDateTime As String)
        Try
            Dim line As New OutputFileLine(delimiter)

            With line
                ' A Nothing format is passed on as an empty string.
                .FormatCurrency = If(String.IsNullOrEmpty(formatCurrency), String.Empty, formatCurrency)
                .FormatDateTime = If(String.IsNullOrEmpty(formatDateTime), String.Empty, formatDateTime)

                .AddWrapSpeechMarks("DLINVH", 6)     ' CUSTOM HEADER
                ' AccountNo is written as given, without the MusSvc prefix used in the Dratevo
                ' layout.
                .AddWrapSpeechMarks(AccountNo, 9)    ' Account No
                .AddWrapSpeechMarks(TransNo, 16)     ' trans No
                .AddWrapSpeechMarks(mType, 10)       ' Type
                .AddWrapSpeechMarks(mStatus, 10)     ' Status
                .AddWrapSpeechMarks(String.Empty, 5)           'sub_acc
                .AddWrapSpeechMarks(String.Empty, 80) ' transaction ref - Sales Order
                .AddWrapSpeechMarks(String.Empty, 80)
                .AddDateTime(TransDate)       ' transaction date
                .AddWrapSpeechMarks(String.Empty, 8)
                .AddWrapSpeechMarks(String.Empty, 40)
                .AddWrapSpeechMarks(String.Empty, 40)
                .AddWrapSpeechMarks(String.Empty, 40)
                .AddWrapSpeechMarks(String.Empty, 40)
                .AddWrapSpeechMarks(String.Empty, 40)
                .AddWrapSpeechMarks(String.Empty, 40)
                .AddWrapSpeechMarks(String.Empty, 40)
                .AddWrapSpeechMarks(String.Empty, 10)
                .AddWrapSpeechMarks(String.Empty, 35)
                .AddWrapSpeechMarks(String.Empty, 20)
                .AddWrapSpeechMarks(String.Empty, 20)
                .AddWrapSpeechMarks(String.Empty, 40)
                .AddWrapSpeechMarks(String.Empty, 5)         'DELIVERY HAS NOT YET BEEN COMPLETED
                .AddWrapSpeechMarks(String.Empty, 5)     'DELIVERY HAS BEEN PART COMPLETED
                .AddWrapSpeechMarks(String.Empty, 2)     'CASH ACC CUSTOMER?
                .AddWrapSpeechMarks(SourceRef, 20)    ' Source Reference
                ' VAT is always written as 0.00, so gross here equals the net TransTotal.
                .AddCurrency(TransTotal) ' Total Gross
                .Add("0.00", 15) ' VAT
                .AddWrapSpeechMarks(String.Empty, 40) 'NOTES 1
                .AddWrapSpeechMarks(String.Empty, 100) 'NOTES 2
                .AddWrapSpeechMarks("N", 1) 'DELIVERY CHARGE
                .AddWrapSpeechMarks("Y", 1) 'IS A SALES ORDER (AUTOMATICALLY SWITCHED)
                .AddWrapSpeechMarks("MUSIC", 10) 'ORDER TYPE
                .AddWrapSpeechMarks(String.Empty, 10) 'Delivery method
                .AddWrapSpeechMarks(String.Empty, 40) 'VEHICLE ID
                .AddWrapSpeechMarks(String.Empty, 10) 'COURIER NOTES
                ' Outstanding goes into the BACS column. Cheque and cash are always 0.00.
                .AddCurrency(Outstanding) ' BACS
                .Add("0.00", 15) ' CHEQUE
                .Add("0.00", 15) ' CASH
            End With

            ' Write the line
            streamWriter.WriteLine(line.GetLine)
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
            Stop
            Throw
        End Try

    End Sub

#End Region


    ' Normal declarations
    Private mType As String
    Private mStatus As String

End Class
