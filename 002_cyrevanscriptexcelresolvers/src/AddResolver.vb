Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class AddResolver
    Inherits AbstractExcelResolver

End Class
