' Maps Excel's AddMemberPropertyField on a cube field into the script engine. MEF exports the
' resolver, which declares a cube field as its subject type. Its action is chosen when the
' previous element's result is a cube field. Execute picks one of three call shapes from the
' argument count, passing Property alone, then PropertyOrder, then PropertyDisplayedIn. Each is a
' late-bound call, and afterwards the cube field itself is handed on, so calls can be chained on
' it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class AddMemberPropertyFieldResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_cubefield_addmemberpropertyfield(ResolverActionAttributes.None)
        ' Property, PropertyOrder and PropertyDisplayedIn map to param1, param2 and param3,
        ' matching the three branches in Execute.
        a.Add(New ElementResolverParameter("Property", StringType.Id, False))
        a.Add(New ElementResolverParameter("PropertyOrder", ObjectType.Id, False))
        a.Add(New ElementResolverParameter("PropertyDisplayedIn", ObjectType.Id, False))

        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddMemberPropertyField"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelCubeFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addmemberpropertyfield"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addmemberpropertyfield"
        End Get
    End Property

    Public Class action_cubefield_addmemberpropertyfield
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The branches are tested from fewest arguments upward, and the first one that matches
            ' decides the call; for example, two arguments reach the Has2Params branch and call
            ' AddMemberPropertyField(prop, order).
            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim prop = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.AddMemberPropertyField(prop)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim prop = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim order = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Arguments are forwarded positionally, so an order value can only be supplied
                ' together with the property name.
                obj.AddMemberPropertyField(prop, order)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim prop = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim order = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim displayedIn = ScriptUtils.ParseAccessorParam(accessor.param3)
                obj.AddMemberPropertyField(prop, order, displayedIn)
                ' In every branch the cube field is returned as the result rather than anything
                ' AddMemberPropertyField produces.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' With zero or more than three arguments, no branch runs, resolved stays unset and the
            ' existing accessor.result is returned.
            Return accessor.result
        End Function
    End Class
End Class
