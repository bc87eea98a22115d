' Lets scripts call the Search worksheet function on an Excel worksheet-function object and
' receive its value as a double. Export registers the class with MEF as an IElementResolver.
' InitializeMetadata adds one action describing its arguments, and the getters give the name, type
' ids and image key used to match and present it. CanHandle checks that the previous step produced
' a worksheet-function object. Execute then parses two or three arguments from the accessor, calls
' Search with them and wraps the return value as a double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SearchResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Describes the arguments in the order Search receives them: Arg1 and Arg2 as strings and Arg3
    ''' as an object. The same False flag is passed for all three.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' worksheetfunction.Search(Arg1, Arg2, [Arg3])
        _actions.Add(New action_worksheetfunction_search(ResolverActionAttributes.none) _
                                         .Add(New ElementResolverParameter("Arg1", StringType.Id, False)) _
                                         .Add(New ElementResolverParameter("Arg2", StringType.Id, False)) _
                                         .Add(New ElementResolverParameter("Arg3", ObjectType.Id, False)))
    End Sub

    ''' <summary>
    ''' Gets the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Search"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.search"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "search"
        End Get
    End Property

    Public Class action_worksheetfunction_search
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passing the worksheet-function subject id and the double result id here ties the
            ' action to the same types the resolver reports through SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests solely on the type id of the result from the previous step. The
            ' number of arguments plays no part in it.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' Two arguments select the shorter Search call, and three select the full call. Any
            ' other count falls through both branches without touching the accessor, so its
            ' earlier result is returned and resolved stays as it was.
            If (accessor.Has2Params = True) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim val = obj.Search(param1, param2)
                ' The raw return value of Search is wrapped by DoubleType.Result before it is
                ' stored, so later steps see it as a double-typed result.
                accessor.result = DoubleType.Result(val)
                accessor.resolved = True
            ElseIf (accessor.Has3Params = True) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim val = obj.Search(param1, param2, param3)
                accessor.result = DoubleType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
