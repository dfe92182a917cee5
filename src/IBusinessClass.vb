''' <summary>
''' Marker interfaces for business classes and target-type-providing compositions.
''' </summary>
Public Interface IBusinessClass
End Interface

Public Interface IBusinessClassComposition
    Inherits ITargetTypeProvider
End Interface

Public Interface IBusinessServiceComposition
    Inherits ITargetTypeProvider
End Interface
