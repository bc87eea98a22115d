' Exposes the application-level GetCustomListContents call to scripts as an exportable resolver
' whose subject is the Excel application object. InitializeMetadata registers one action with a
' single ListNum parameter, and the properties give the engine the name, application subject type,
' Object result type and identifiers. CanHandle admits accessors whose previous result is the
' application, and Execute parses the one parameter, calls the method by late binding and stores
' the wrapped return value on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GetCustomListContentsResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_application_getcustomlistcontents(ResolverActionAttributes.None)
        ' ListNum is declared as an Integer; Execute reads it back as param1.
        a.Add(New ElementResolverParameter("ListNum", cyrevan.script.common.IntegerType.Id, False))
        _actions.Add(a)
    End Sub
		
    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetCustomListContents"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is declared as a generic Object because the returned contents are passed
            ' on without conversion to a scalar type.
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property
    Public Overloads Shared ReadOnly Property Id As String 
        Get
            Return "excel.getcustomlistcontents"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return GetCustomListContentsResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getcustomlistcontents"
        End Get
    End Property
	
    Public Class action_application_getcustomlistcontents
        Inherits ElementResolverAction
		
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application",attributes, ExcelApplicationType.Id, cyrevan.script.common.ObjectType.Id)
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
							
            ' Late-bound call resolved by member name on the runtime object.
            Dim result As Object = lo.GetCustomListContents(param1)
            ' ObjectType.Result wraps the returned value as an object result so later elements can
            ' keep navigating into it.
            accessor.result = cyrevan.script.common.ObjectType.Result(result)
            accessor.resolved = True
					
            Return accessor.result
        End Function
    End Class
End Class
