' Registers, through a MEF export of IElementResolver, a script element named ImPower that works
' on an Excel worksheet-function object and yields a string. InitializeMetadata builds one action
' with two parameters and adds it to the inherited _actions list. For that action, CanHandle
' checks the type of the preceding element's result. Execute then calls ImPower on that result's
' object with late binding and stores the string outcome on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ImPowerResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        '=========================================================================
        '操作.复数乘方(复数1,复数2)
        '复数1: String，x+yi 或 x+yj 形式的复数，将被求幂。
        '复数2: String，数字x+yi 或 x+yj 形式的复数，该复数是求幂运算的乘幂。 
        '=========================================================================
        Dim action As New action_worksheetfunction_impower(ResolverActionAttributes.None)
        ' Both parameters are declared with ObjectType.Id, unlike the string result type, and
        ' Execute reads them back as accessor.param1 and accessor.param2 in this order.
        Dim param1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(param1)
        Dim param2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(param2)
        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ImPower"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be referenced without an instance; TypeId returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.impower"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "impower"
        End Get
    End Property
    Public Class action_worksheetfunction_impower
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", _
                       attributes, _
                       ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub
        ''' <summary>
        ''' Only the previous element's result type decides the match; the resolver, scope and
        ''' context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal [context] As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim ok As Boolean = accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id
            If ok Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal [context] As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim r As Object
            ' o is typed Object, so ImPower is bound at run time against whatever object the
            ' previous step produced, and a missing member fails here rather than at compile time.
            r = o.ImPower(p1, p2)
            ' CStr turns the worksheet function's return into a string to match ResultTypeIds, and
            ' setting resolved marks the accessor as handled for the caller.
            accessor.result = StringType.Result(CStr(r))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
