Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Partial Public Class ParentResolver
    Inherits AbstractExcelResolver

End Class
