Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>A consumption document: its outlet, clinic, user, patient (patient-wise only), total and lines.</summary>
    Public Class ReagentConsumptionDto
        ''' <summary>
        ''' Nothing or "" is saved as a NULL patient, which makes the document stock-wise.
        ''' </summary>
        Public Property Ptno As String
        Public Property ReAgConspOuCode As String
        Public Property ReAgConspUsCode As String
        Public Property ReAgConspHoCode As String
        Public Property ReAgConspTotAmount As Decimal
        ''' <summary>
        ''' Starts as an empty list, so a new document has no lines rather than Nothing. Lines are
        ''' saved and numbered in list order.
        ''' </summary>
        Public Property ReAgConspItem As New List(Of ReagentItemConsumptionDto)
    End Class

    ''' <summary>One consumed line: the stock row (item, batch, receipt) and what was taken from it.</summary>
    Public Class ReagentItemConsumptionDto
        Public Property ReAgConspItCode As String
        Public Property ReAgConspBatch As String
        Public Property ReAgConspDocType As String
        Public Property ReAgConspDocNo As String
        ''' <summary>
        ''' Text, yet it is part of the stock row's key used to find and update that row.
        ''' </summary>
        Public Property ReAgConspItcSlno As String
        ''' <summary>
        ''' Whole units taken off the stock row.
        ''' </summary>
        Public Property ReAgConspQty As Decimal
        ''' <summary>
        ''' Loose units taken off the stock row. For a breakable item, whole units may be broken to
        ''' cover them.
        ''' </summary>
        Public Property ReAgConspLoose As Decimal
        Public Property ReAgConspPurType As String
        Public Property ReAgConspmrPRate As Decimal
        Public Property ReAgConspmrPTyp As String
        Public Property ReAgConspStrip As Integer
        Public Property ReAgConspPack As Integer
        ''' <summary>
        ''' Stored on the line as the loose stock on hand.
        ''' </summary>
        Public Property ReAgConspQLoose As Decimal
        ''' <summary>
        ''' Stored through Val, so text that does not start with a number is saved as 0.
        ''' </summary>
        Public Property ReAgConspQQty As String
        Public Property ReAgConspRemarks As String
        Public Property ReAgConspBrkQty As String
        Public Property ReAgConspBreakable As String
        ''' <summary>
        ''' Stored per line. ReAgConspTotAmount is saved as given, not summed from these amounts.
        ''' </summary>
        Public Property ReAgConspAmount As Decimal
    End Class

End Namespace
