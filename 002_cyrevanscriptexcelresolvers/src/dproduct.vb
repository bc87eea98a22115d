' Exposes a DProduct call to scripts for an Excel worksheet-function subject and returns a double.
' The exported resolver describes itself through its name, type ids and image key.
' InitializeMetadata registers one nested action with three positional parameters. When that
' action receives an accessor whose previous step produced a worksheet-function result, Execute
' passes the three parsed arguments to the subject's DProduct and stores the wrapped double on the
' accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can discover it.
''' </summary>
<Export(GetType(IElementResolver))> _
    Public Class DProductResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Parameters are added in the order Execute reads them: Arg1 is accessor.param1, Arg2 is
    ''' param2 and Arg3 is param3. Reordering these Add calls would shift which script argument
    ''' lands in which DProduct slot.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheetfunction_dproduct(False)

        Dim param As New cyrevan.script.common.ElementResolverParameter("Arg1", ExcelRangeType.Id, False)
        action.Add(param)

        param = New cyrevan.script.common.ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(param)

        param = New cyrevan.script.common.ElementResolverParameter("Arg3", ObjectType.Id, False)
        action.Add(param)

        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "DProduct"
        End Get
    End Property

    'Returns the subject type of the resolver.
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    'Returns the result type of the resolver.
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    '''<Summary>
    ''' Gets a value that identify this resolver
    '''</Summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dproduct"
        End Get
    End Property

    'Gets the type info of this resolver
    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId hands back the shared Id, so lookups through the instance and through the
            ' type see the same string.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dproduct"
        End Get
    End Property


    Public Class action_worksheetfunction_dproduct
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub


        'Detects if the action can handle the type of subject on the 
        'given scope and context with the parameters provided
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match uses only the type id of the previous step's result; scope, context and
            ' parameters are not consulted.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim __Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)


            Dim __Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)


            Dim __Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)


            ' The subject's own DProduct does the computation, and its return value goes unchanged
            ' to DoubleType.Result for wrapping.
            Dim result_obj = subject.DProduct(__Arg1, __Arg2, __Arg3)

            accessor.result = DoubleType.Result(result_obj)
            ' The accessor is marked as handled, and the same result object is also returned, so
            ' callers can read it from either place.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class
