Imports System.ComponentModel.Composition.Hosting
Imports Contracts

''' <summary>
''' Empty type whose only role is to be the target type named in both attributes below.
''' </summary>
Public Class Customer
End Class

<BusinessClass(GetType(Customer))>
Public Class CustomerClass
    Implements IBusinessClass
End Class

<BusinessService(GetType(Customer))>
Public Class CustomerService
    Implements IBusinessService

    ''' <summary>
    ''' Ignores the filter and always returns the same two names.
    ''' </summary>
    Public Function RetrieveList(filter As IFilter) As IList Implements IBusinessService.RetrieveList
        Return New ArrayList From {"Ann", "Bob"}
    End Function

    Public Function IsSearchProperty(propertyName As String) As Boolean Implements IBusinessService.IsSearchProperty
        ' Only the property name "Name" counts as searchable.
        Return propertyName = "Name"
    End Function
End Class

Module Program
    Sub Main(args As String())
        ' Combines the assembly that defines IBusinessClass with this one, so the factories and
        ' the attributed parts here sit in a single container.
        Dim container = New CompositionContainer(New AggregateCatalog(New AssemblyCatalog(GetType(IBusinessClass).Assembly), New AssemblyCatalog(GetType(Program).Assembly)))
        Dim classes = container.GetExportedValue(Of IBusinessClassFactory)()
        Dim services = container.GetExportedValue(Of IBusinessServiceClassFactory)()
        For Each name In args
            ' ?. and If print "Nothing" when GetItem finds no class for the name.
            Console.WriteLine($"{name}: class {If(classes.GetItem(name)?.ToString, "Nothing")}")
            Dim service = services.GetItem(name)
            If service Is Nothing Then
                Console.WriteLine($"{name}: service Nothing")
            Else
                ' Cast(Of Object) turns the non-generic IList into something String.Join accepts,
                ' so "Customer" prints "Ann, Bob" and True.
                Console.WriteLine($"{name}: service {service}, RetrieveList {String.Join(", ", service.RetrieveList(New IFilter).Cast(Of Object))}, IsSearchProperty(""Name"") {service.IsSearchProperty("Name")}")
            End If
        Next
    End Sub
End Module
