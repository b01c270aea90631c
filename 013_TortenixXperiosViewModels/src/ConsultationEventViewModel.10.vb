' Declares a private enumeration nested in ConsultationEventViewModel that names two tab positions
' by integer index.
Option Explicit On
Option Strict Off
Option Infer Off

Imports System.Collections.Concurrent
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK.Batches
Imports VelneNor.SDK.Imports

Partial Public Class ConsultationEventViewModel

#Region "Internal Types"

        Private Enum TabIndexEnum
            ''' <summary>
            ''' Explicit values fix TabDetail at 0 and TabSummary at 1, even if members are
            ''' reordered.
            ''' </summary>
            TabDetail = 0
            TabSummary = 1
        End Enum

#End Region


    End Class
