Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class ApplicationResolver
    Inherits AbstractExcelResolver

End Class
