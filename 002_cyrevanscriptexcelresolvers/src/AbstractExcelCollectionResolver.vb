Imports cyrevan.script.common

''' <summary>
''' Base of the resolvers whose result is an Excel collection.
''' </summary>
Public MustInherit Class AbstractExcelCollectionResolver
    Inherits AbstractExcelResolver
End Class
