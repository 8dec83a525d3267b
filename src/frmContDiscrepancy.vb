''' <summary>
''' Form whose ContinuityDiscrepancyList the discrepancy summary fills, one block per module.
''' </summary>
Public Class frmContDiscrepancy

End Class
