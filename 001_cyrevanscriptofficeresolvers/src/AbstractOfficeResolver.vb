Imports cyrevan.script.common

''' <summary>
''' Base of the Office plug-in's element resolvers.
''' </summary>
Public MustInherit Class AbstractOfficeResolver
    Inherits AbstractElementResolver

    ''' <summary>
    ''' The attribute set that the constant resolvers hand to their single action.
    ''' </summary>
    Protected Shared ReadOnly Property RoleAction As ResolverActionAttributes
        Get
            Return ResolverActionAttributes.None
        End Get
    End Property

End Class
