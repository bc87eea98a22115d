' Exports a resolver, discoverable through MEF, that lets a script call Lookup on an Excel
' worksheet-function object. InitializeMetadata registers one action that takes three object
' parameters. That action accepts an accessor only when the previous accessor's result is a
' worksheet function. It parses the two or three supplied parameters, forwards them to that
' object's Lookup, and stores the wrapped return value as the accessor's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class LookupResolver
    Inherits AbstractExcelResolver

#Region "resolver action"
    Public Class action_worksheetfunction_lookup
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The decision rests only on the previous accessor's result type, so a Lookup chained
            ' after any other type is declined here.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The two-parameter form is checked first. When the accessor reports neither two nor
            ' three parameters, nothing is resolved and the existing accessor.result is returned
            ' unchanged.
            If (accessor.Has2Params) Then
                Dim obj3 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Lookup is invoked on the underlying worksheet-function object with the parsed
                ' arguments, and its return value is wrapped as an ObjectType result.
                Dim rv = obj3.Lookup(arg1, arg2)
                accessor.result = ObjectType.Result(rv)
                accessor.resolved = True
            ElseIf (accessor.Has3Params) Then
                Dim obj3 = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim rv = obj3.Lookup(arg1, arg2, arg3)
                accessor.result = ObjectType.Result(rv)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region

#Region "overrided functions"

    Protected Overrides Sub InitializeMetadata()
        Dim f1 = New action_worksheetfunction_lookup(ResolverActionAttributes.None)
        Dim p1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        f1.Add(p1)
        Dim p2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        f1.Add(p2)
        ' All three parameters are registered even though Execute also handles a two-argument
        ' call.
        Dim p3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        f1.Add(p3)
        _actions.Add(f1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Lookup"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' This shared Id lets other code name the resolver without an instance, and TypeId returns the
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.lookup"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "lookup"
        End Get
    End Property
#End Region

End Class
