Imports cyrevan.script.common

''' <summary>
''' Base of the resolvers whose result is an Office collection.
''' </summary>
Public MustInherit Class AbstractOfficeCollectionResolver
    Inherits AbstractOfficeResolver
End Class
