' A MEF-exported resolver turns a parameterless XlRunAutoMacro on an ExcelType subject into a bare
' Result typed ExcelXlRunAutoMacroType. That type is the subject of the xlAutoOpen, xlAutoClose,
' xlAutoActivate and xlAutoDeactivate constants, so this resolver is the step before them. Its one
' action, registered with no attributes, accepts only parameterless use and marks the accessor
' resolved.
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class XlRunAutoMacroResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    ' The result id here must equal the subject id used by the four auto-macro constants,
		    ' or they become unreachable from an Excel subject.
		    MyBase.New(
                "noparam",
                attributes,
                ExcelType.Id,
		        ExcelXlRunAutoMacroType.Id
                )
	    End Sub
	
	    Public overrides Function CanHandle(resolver As IElementResolver,
							        scope As Scope,
                                    context As ElementContext,
                                    accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
	    End function
	        
	    Public overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' A new Result per call carries only the type id and no value.
            Dim res = New Result()
            res.TypeId = ExcelXlRunAutoMacroType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    ' Passes None because this produces a type, not a constant.
	    _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        Return "XlRunAutoMacro"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return ExcelXlRunAutoMacroType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
	    Get
	        ' This id is the prefix each auto-macro constant's id extends.
	        Return "excel.xlrunautomacro"
	    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
	    Get
	        Return Id
	    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlrunautomacro"
        End Get
    End Property

End Class
