' Makes the Weekday worksheet function callable from scripts on an Excel WorksheetFunction object,
' with a double result. Metadata setup registers a single action taking two Object-typed
' parameters. The action applies only after an element whose result is a worksheet-function
' object. Execute parses one or two arguments and calls Weekday late-bound with matching arity.
' The shared Id and overridden properties name the resolver and declare the subject and result
' type ids it works with.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class WeekdayResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim methodAction As New action_worksheetfunction_weekday(Nothing)
        ' The parameters are declared as ObjectType, so no fixed numeric or date type is imposed
        ' on them here.
        Dim param1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        methodAction.Add(param1)
        Dim param2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        methodAction.Add(param2)
        Me._actions.Add(methodAction)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Weekday"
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
            Return "excel.weekday"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "weekday"
        End Get
    End Property

    Public Class action_worksheetfunction_weekday : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests solely on the type id carried by the previous result.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else

                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The single-argument branch is checked before the two-argument one. When neither
            ' applies, no call is made and the prior accessor.result is returned as is.
            If accessor.Has1Params Then
                    Dim wsf As Object = accessor.prev.result.Obj
                    Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    ' This is a late-bound call on the worksheet-function object using only the
                    ' first parsed argument.
                    Dim resultVal = wsf.Weekday(arg1)
                    accessor.result = DoubleType.Result(resultVal)
                    accessor.resolved = True
            ElseIf accessor.Has2Params Then
                    Dim wsf As Object = accessor.prev.result.Obj
                    Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                    ' With two arguments, both parsed values are forwarded in order.
                    Dim resultVal = wsf.Weekday(arg1, arg2)
                    ' The function's return is wrapped as a DoubleType result.
                    accessor.result = DoubleType.Result(resultVal)
                    accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
