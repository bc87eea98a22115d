' Lets a script fetch an image for a built-in control from a command-bars value produced by the
' previous chain step, passing the control id plus a width and height, and hands back the result
' as a generic object. The exported resolver registers one action that takes three parameters in a
' fixed order. CanHandle checks the previous result's type id. Execute parses each argument, makes
' the single GetImageMso call, stores the wrapped object on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GetImageMsoResolver
    Inherits AbstractOfficeResolver
    Public Class action_commandbars_getimagemso
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result is declared as ObjectType, so later steps see a generic object rather
            ' than a specific Office type.
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarsType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim objCommandBars = accessor.prev.result.Obj
            Dim _idMso = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Width and Height come from param2 and param3 because they were added second and
            ' third in InitializeMetadata.
            Dim _Width = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim _Height = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' The argument order idMso, Width, Height must stay in step with the parameter order
            ' registered below.
            Dim obj = objCommandBars.GetImageMso(_idMso,_Width,_Height)
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_commandbars_getimagemso(ResolverActionAttributes.None)
        Dim param1 As New ElementResolverParameter("idMso", StringType.Id, False)
        action1.Add(param1)
        ' Width and Height are declared with the integer type id, while idMso is a string.
        Dim param2 As New ElementResolverParameter("Width", IntegerType.Id, False)
        action1.Add(param2)
        Dim param3 As New ElementResolverParameter("Height", IntegerType.Id, False)
        action1.Add(param3)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetImageMso"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.getimagemso"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getimagemso"
        End Get
    End Property

End Class
