' Serves as the base for the excel result types. Its one override sends resource lookups to this
' assembly's My.Resources manager, so every subclass shares it.
Imports cyrevan.script.excel.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.excel
Public MustInherit Class AbstractExcelResultType
    Inherits AbstractResultType


    Public Overrides ReadOnly Property GetResourceManager As System.Resources.ResourceManager
        Get
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property

End Class
End Namespace
