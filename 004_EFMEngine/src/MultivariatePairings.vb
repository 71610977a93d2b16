''' <summary>
''' The pairings of a multivariate analysis: for each HDF5 flow regime (by its TS ID), the flow
''' regimes paired with it (by TS ID) and the relationship (by criterion ID) of each pair.
''' </summary>
Public Class MultivariatePairings
    Public Property FlowRegimes As New Dictionary(Of Integer, Dictionary(Of Integer, Integer))
End Class
