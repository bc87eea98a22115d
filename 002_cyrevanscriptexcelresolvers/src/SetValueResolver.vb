' Provides a script resolver, exported through MEF, that writes values through an Excel XPath
' object produced by the previous step in an accessor chain. Its metadata declares one "xpath"
' action. When the previous result has the Excel XPath type, that action parses two to four
' accessor parameters and passes them to SetValue on the object. The same XPath result is then
' handed on, so later steps keep working on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The MEF export lets a composition container discover this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SetValueResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The single action declares four parameters (Map, XPath, SelectionNamespace and
        ' Repeating) and is added to the inherited _actions list.
        Dim o As New action_xpath_setvalue(ResolverActionAttributes.None)
        o.Add(New ElementResolverParameter("Map", ExcelXmlMapType.Id, False))
        o.Add(New ElementResolverParameter("XPath", StringType.Id, False))
        o.Add(New ElementResolverParameter("SelectionNamespace", ObjectType.Id, False))
        o.Add(New ElementResolverParameter("Repeating", ObjectType.Id, False))
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SetValue"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXPathType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.setvalue"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setvalue"
        End Get
    End Property

    Public Class action_xpath_setvalue : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xpath", attributes, ExcelXPathType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts the step only when the preceding step's result carries the Excel XPath type
            ' id, so accessor.prev must already be set.
            If accessor.prev.result.TypeId = ExcelXPathType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Parameter counts are checked as two, then three, then four. Any other count matches
            ' no branch, so nothing is set and accessor.result is returned as it stood, with
            ' resolved unchanged.
            If accessor.Has2Params Then
                Dim xo As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Because xo is typed Object, this call is late-bound, and the SetValue overload
                ' is picked at run time from the argument count and types.
                xo.SetValue(p1, p2)

                ' The XPath result is passed through even though the declared result type is
                ' empty.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim xo As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                xo.SetValue(p1, p2, p3)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim xo As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                xo.SetValue(p1, p2, p3, p4)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
