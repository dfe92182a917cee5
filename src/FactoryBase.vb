' Lets MEF parts register for a target type and be looked up by that type's name. The export
' attributes place a class under the IBusinessClass or IBusinessService contract and carry
' TargetType as metadata. FactoryBase imports all such exports lazily, and GetItem picks one by
' name, creating it only when Value is first read. Composition must fill _set before GetItem is
' called.
Imports System.ComponentModel.Composition


Public Interface IFactoryBase(Of T)
    Function GetItem(typeName As String) As T
End Interface

Public Interface ITargetTypeProvider
    ReadOnly Property TargetType As Type
End Interface


''' <summary>
''' As a metadata attribute, its TargetType property becomes export metadata that the Lazy metadata
''' view in FactoryBase reads.
''' </summary>
<MetadataAttribute>
<AttributeUsage(AttributeTargets.Class, AllowMultiple:=False)>
Public Class BusinessClassAttribute
    Inherits ExportAttribute
    Implements IBusinessClassComposition

    Private _targetType As Type

    Public Sub New(targetType As Type)
        MyBase.New(GetType(IBusinessClass))
        _targetType = targetType
    End Sub

    Public ReadOnly Property TargetType As Type Implements IBusinessClassComposition.TargetType
        Get
            Return _targetType
        End Get
    End Property
End Class

<MetadataAttribute>
<AttributeUsage(AttributeTargets.Class, AllowMultiple:=False)>
Public Class BusinessServiceAttribute
    Inherits ExportAttribute
    Implements IBusinessServiceComposition

    Private _targetType As Type

    Public Sub New(targetType As Type)
        MyBase.New(GetType(IBusinessService))
        _targetType = targetType
    End Sub

    Public ReadOnly Property TargetType As Type Implements IBusinessServiceComposition.TargetType
        Get
            Return _targetType
        End Get
    End Property
End Class

Public Class FactoryBase(Of T, TComposition As ITargetTypeProvider)
    Implements IFactoryBase(Of T)

    <ImportMany>
    Public _set As IEnumerable(Of Lazy(Of T, TComposition))

    Public Function GetItem(typeName As String) As T Implements IFactoryBase(Of T).GetItem
        ' This matches only Type.Name, so a part marked BusinessClass(GetType(Sales.Order))
        ' answers GetItem("Order"), and equal simple names from different namespaces collide.
        Dim matches = _set.Where(Function(x) x.Metadata.TargetType.Name = typeName)
        If matches.Count = 0 Then Return Nothing
        ' Among duplicates, whichever comes first in the imported set wins.
        Return matches.First.Value
    End Function

End Class
