Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class ItemResolver
    Inherits AbstractExcelResolver

End Class
