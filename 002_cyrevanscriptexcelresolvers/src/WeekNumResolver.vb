' Lets scripts call the WeekNum worksheet function on an Excel WorksheetFunction object and
' receive the answer as a double. InitializeMetadata declares one action with two Object-typed
' parameters, Arg1 and Arg2. CanHandle admits the action only when the previous element produced a
' worksheet-function object. Execute then parses the supplied arguments and forwards them through
' a late-bound call, choosing the one- or two-argument form by the count the accessor reports.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class WeekNumResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim methodAction As New action_worksheetfunction_weeknum(Nothing)
        ' Arg1 and Arg2 are registered in this order, and Execute reads them back as param1 and
        ' param2.
        Dim param1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        methodAction.Add(param1)
        Dim param2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        methodAction.Add(param2)
        Me._actions.Add(methodAction)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "WeekNum"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.weeknum"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "weeknum"
        End Get
    End Property

    Public Class action_worksheetfunction_weeknum : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check is on the previous result's type id alone.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else

                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Has1Params is tested first, so it wins if both tests hold. If neither holds, nothing
            ' is called, resolved is not set here, and whatever accessor.result already held is
            ' returned.
            If accessor.Has1Params Then
                    Dim wsf As Object = accessor.prev.result.Obj
                    ' ParseAccessorParam converts the script argument into the object handed to
                    ' the function.
                    Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    ' wsf is Object, so WeekNum is bound at run time. This form omits the second
                    ' argument entirely.
                    Dim resultVal = wsf.WeekNum(arg1)
                    accessor.result = DoubleType.Result(resultVal)
                    accessor.resolved = True
            ElseIf accessor.Has2Params Then
                    Dim wsf As Object = accessor.prev.result.Obj
                    Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    ' The two-argument call passes both parsed values in declaration order.
                    Dim resultVal = wsf.WeekNum(arg1, arg2)
                    ' Both branches wrap the raw return as a double-typed result.
                    accessor.result = DoubleType.Result(resultVal)
                    accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
