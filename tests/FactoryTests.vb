Imports System.ComponentModel.Composition.Hosting
Imports Xunit

Public Class Customer
End Class

Public Class Order
End Class

<BusinessClass(GetType(Customer))>
Public Class CustomerClass
    Implements IBusinessClass
End Class

<BusinessClass(GetType(Order))>
Public Class OrderClass
    Implements IBusinessClass

    ''' <summary>
    ''' Shared flag set by the constructor, letting a test see whether composition ever created an
    ''' OrderClass.
    ''' </summary>
    Public Shared Created As Boolean

    Public Sub New()
        Created = True
    End Sub
End Class

<BusinessService(GetType(Customer))>
Public Class CustomerService
    Implements IBusinessService

    Public Function RetrieveList(filter As IFilter) As IList Implements IBusinessService.RetrieveList
        Return New ArrayList
    End Function

    Public Function IsSearchProperty(propertyName As String) As Boolean Implements IBusinessService.IsSearchProperty
        Return False
    End Function
End Class

Public Class FactoryTests
    ''' <summary>
    ''' Each test composes a fresh container from the contracts assembly and this test assembly.
    ''' </summary>
    Private Shared Function Compose() As CompositionContainer
        Return New CompositionContainer(New AggregateCatalog(New AssemblyCatalog(GetType(IBusinessClass).Assembly), New AssemblyCatalog(GetType(FactoryTests).Assembly)))
    End Function

    <Fact>
    Public Sub ClassFactoryCreatesOnlyTheMatchingPart()
        ' Asks only for "Customer" and expects a CustomerClass back.
        Assert.IsType(Of CustomerClass)(Compose().GetExportedValue(Of IBusinessClassFactory)().GetItem("Customer"))
        ' A False flag shows that resolving "Customer" did not construct OrderClass, even though
        ' OrderClass is also an exported business class.
        Assert.False(OrderClass.Created)
    End Sub

    <Fact>
    Public Sub ServiceFactoryFindsTheService()
        ' The service factory must map the same name to the service tagged with Customer.
        Assert.IsType(Of CustomerService)(Compose().GetExportedValue(Of IBusinessServiceClassFactory)().GetItem("Customer"))
    End Sub

    <Fact>
    Public Sub UnknownNameGivesNothing()
        ' A name that no attribute targets must yield Nothing rather than throw.
        Assert.Null(Compose().GetExportedValue(Of IBusinessClassFactory)().GetItem("Unknown"))
    End Sub
End Class
