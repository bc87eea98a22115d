Imports cyrevan.native.windows
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Partial Public Class CreatorResolver
    Inherits AbstractExcelResolver

End Class
