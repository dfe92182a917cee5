''' <summary>
''' Business service contract that retrieves a list by filter and reports searchable properties.
''' </summary>
Public Interface IBusinessService
    Function RetrieveList(filter As Contracts.IFilter) As System.Collections.IList

    Function IsSearchProperty(propertyName As String) As Boolean
End Interface

Public Class IFilter
End Class
