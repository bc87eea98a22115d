' Base for office result types; it gives AbstractResultType this assembly's My.Resources resource
' manager, and its protected constructor leaves creation to subclasses.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common
Namespace Global.cyrevan.script.office

    Public MustInherit Class AbstractOfficeResultType
        Inherits AbstractResultType

        Protected Sub New()

        End Sub

        Public Overrides ReadOnly Property GetResourceManager As Global.System.Resources.ResourceManager
            Get
                Return My.Resources.ResourceManager
            End Get
        End Property

    End Class

End Namespace
