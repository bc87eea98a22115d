Imports cyrevan.script.common

''' <summary>
''' Base of the Excel plug-in's element resolvers.
''' </summary>
Public MustInherit Class AbstractExcelResolver
    Inherits AbstractElementResolver

    ''' <summary>
    ''' The attribute set of an action that reads a value.
    ''' </summary>
    Protected Const ATTRIBUTE_GET As ResolverActionAttributes = ResolverActionAttributes.GET

End Class
