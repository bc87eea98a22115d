' Exposes the application-level GetCustomListNum call to scripts as an exportable resolver whose
' subject is the Excel application object. InitializeMetadata registers one action with a single
' ListArray parameter typed as Object, and the properties give the engine the name, application
' subject type, Integer result type and identifiers. CanHandle admits accessors whose previous
' result is the application, and Execute parses the argument, invokes the method by late binding
' and stores an Integer-wrapped result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GetCustomListNumResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_application_getcustomlistnum(ResolverActionAttributes.None)
        ' ListArray is declared as an Object because it carries a list of values rather than a
        ' scalar; it reaches Execute as param1.
        a.Add(New ElementResolverParameter("ListArray", cyrevan.script.common.ObjectType.Id, False))
        _actions.Add(a)
    End Sub
		
    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetCustomListNum"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Overloads Shared ReadOnly Property Id As String 
        Get
            Return "excel.getcustomlistnum"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return GetCustomListNumResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getcustomlistnum"
        End Get
    End Property
	
    Public Class action_application_getcustomlistnum
        Inherits ElementResolverAction
		
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action key, subject type and result type given here repeat the resolver's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("application",attributes, ExcelApplicationType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
		
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,  ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
				
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If

            Return False
        End Function
		
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, Context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim lo As Object = accessor.prev.result.Obj
            Dim param1 As Object = common.ScriptUtils.ParseAccessorParam(accessor.param1)
							
            ' Late-bound call: the method is found by name on the runtime application object.
            Dim result As Object = lo.GetCustomListNum(param1)
            ' The return value is wrapped as an Integer result to match the declared result type.
            accessor.result = cyrevan.script.common.IntegerType.Result(result)
            accessor.resolved = True
					
            Return accessor.result
        End Function
    End Class
End Class
