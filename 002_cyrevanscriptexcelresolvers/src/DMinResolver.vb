' Mirrors the DMax resolver but exposes Excel's WorksheetFunction.DMin, producing a double from a
' worksheet-function subject. The class is exported through MEF as an IElementResolver, and
' InitializeMetadata registers a single action with three parameters. CanHandle accepts the action
' only when the previous element's result is a worksheet function. Execute parses the three
' accessor parameters, calls DMin late-bound on that object and stores the wrapped double on the
' accessor.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class DMinResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DMin"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared identifier, also returned through TypeId, so it can be reached with or without an
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dmin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dmin"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_worksheetfunction_dmin
        Dim param As IElementResolverParameter

        action1 = New action_worksheetfunction_dmin(ResolverActionAttributes.None)
        ' The first argument must be an Excel range holding the list. The field and criteria
        ' arguments are left as plain objects, in the same order Execute passes them.
        param = New ElementResolverParameter("Arg1", ExcelRangeType.Id, False)
        action1.Add(param)
        param = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action1.Add(param)
        param = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action1.Add(param)
        Me._actions.Add(action1)
    End Sub

    Public Class action_worksheetfunction_dmin
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' The decision rests only on the previous result's type id, not on the object it
            ' wraps.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim oobj As Object
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim result As Object

            oobj = accessor.prev.result.Obj
            ' The call is late-bound on an Object. With matching field values 10, 25 and 7, DMin
            ' returns 7, which DoubleType.Result then wraps.
            result = oobj.DMin(param1, param2, param3)

            accessor.result = DoubleType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
