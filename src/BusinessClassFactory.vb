' Declares two MEF factories that add nothing to FactoryBase. One resolves IBusinessClass parts by
' target type name, and the other resolves IBusinessService parts the same way.
Imports System.ComponentModel.Composition


Public Interface IBusinessClassFactory
    Inherits IFactoryBase(Of IBusinessClass)
End Interface
''' <summary>
''' Exported under its interface contract, so consumers import IBusinessClassFactory and the
''' container fills the inherited ImportMany set.
''' </summary>
<Export(GetType(IBusinessClassFactory))>
Public Class BusinessClassFactory
    Inherits FactoryBase(Of IBusinessClass, IBusinessClassComposition)
    Implements IBusinessClassFactory

End Class

Public Interface IBusinessServiceClassFactory
    Inherits IFactoryBase(Of IBusinessService)
End Interface

<Export(GetType(IBusinessServiceClassFactory))>
Public Class BusinessServiceClassFactory
    Inherits FactoryBase(Of IBusinessService, IBusinessServiceComposition)
    Implements IBusinessServiceClassFactory
End Class
