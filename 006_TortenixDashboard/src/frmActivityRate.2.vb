' Turns the active rate and charge tabs into filter values: a DD rate flag and the ID of the
' funding record whose description matches the charges tab's caption.
Imports Tortenix.DataObject

Partial Public Class frmActivityRate
    Inherits Tortenix.Dashboard.frmRecordCardBase

#Region "Property"

    Private ReadOnly Property DDRateFilter As Boolean
        Get
            ' With no active tab, or any tab other than "NonDDRate", the flag is True.
            If (tabRates.ActiveTab IsNot Nothing) Then
                If (tabRates.ActiveTab.Key = "NonDDRate") Then
                    Return False
                Else
                    Return True
                End If
            End If
            Return True
        End Get
    End Property

    Private ReadOnly Property FundingFilter As Guid
        Get
            If (tabCharges.ActiveTab IsNot Nothing) Then
                Dim FundingRecords As List(Of dtoFundingLookup)
                ' Reloads the funding lookup on every read.
                Using FC As New Funding(CoreV4.Common.ConnectionKey)
                    FundingRecords = FC.FundingLookup(False)
                End Using
                ' The first matching description wins.
                For Each rcd As dtoFundingLookup In FundingRecords
                    If (rcd.FundingDsc = tabCharges.ActiveTab.Text) Then
                        Return rcd.ID.Value
                    End If
                Next
            End If
            ' Returned when no tab is active or no description matches.
            Return Guid.Empty
        End Get
    End Property

#End Region

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ActivityRate"
    End Sub

End Class
