''' <summary>
''' The codes the finance export pieces of ExternalSync compare the debtor's Classification and
''' the invoice line's SourceType with. The numbers are those V4 stores: tblDebtor.Classification
''' 1 for a school's account, 3 for an individual payer and 4 for an organisation
''' (EnumContactClassification), and tblDLInvoiceLine.SourceType 1 for tuition, 2 for a group
''' membership, 3 for a hire, 10 for a subscription and 12 for an event
''' delegate (as ExternalSync.4 reads them).
''' </summary>
Partial Public Class ExternalSync

    Public Enum ExternalSync_Classification
        Organization_Entity = 1
        Person_Pupil = 3
        Organization_Tenant = 4
    End Enum

    Public Enum ExternalSync_ImportType
        Tuition = 1
        Session = 2
        Hire = 3
        EventDelegate = 12
        Subscription = 10
    End Enum

    Public Enum eSourceType
        Tuition = 1
        Group = 2
        Hire = 3
        EventDelegate = 12
    End Enum

End Class
