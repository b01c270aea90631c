' Exposes a known issue over a settable LKIssueKnownModel. DateCreated is the only required date;
' DateExpected, DateResolved and DateRead are nullable, so Nothing stands for no date.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the IssueKnown View Model
''' </summary>
Public Interface ILKIssueKnownViewModel
    Inherits ILKBaseViewModel

    Property LKIssueKnownModel As LKIssueKnownModel

    ReadOnly Property IssueDsc As String

    ReadOnly Property IssueFullDsc As String

    ReadOnly Property Status As String

    ReadOnly Property DateCreated As DateTime

    ReadOnly Property DateExpected As DateTime?

    ReadOnly Property DateResolved As DateTime?

    ReadOnly Property DateRead As DateTime?

End Interface
