' Lets a script evaluate Excel's EXPONDIST worksheet function through a WorksheetFunction object
' and returns a Double. InitializeMetadata declares three positional parameters, two Doubles and a
' Boolean. Execute reads them back from accessor.param1 to param3 in the same order. CanHandle
' accepts only a subject whose type id is the worksheet function type. Execute parses each
' parameter with ScriptUtils.ParseAccessorParam, calls the function and wraps the result with
' DoubleType.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.types

''' <summary>
''' Returns the exponential distribution.
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class ExponDistResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim worksheetfunction_ExponDistAction As New action_worksheetfunction_expondist(000)
        ' Order matters here: Arg1 maps to param1, Arg2 to param2 and Arg3 to param3. Reordering
        ' these declarations without changing Execute would pair names with the wrong values.
        worksheetfunction_ExponDistAction.Add( _
            New ElementResolverParameter("Arg1", DoubleType.Id, False))
        worksheetfunction_ExponDistAction.Add( _
            New ElementResolverParameter("Arg2", DoubleType.Id, False))
        ' Arg3 is the cumulative flag of EXPONDIST: True selects the distribution function, and
        ' False selects the density.
        worksheetfunction_ExponDistAction.Add( _
            New ElementResolverParameter("Arg3", BooleanType.Id, False))
        _actions.Add(worksheetfunction_ExponDistAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ExponDist"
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
            Return "excel.expondist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "expondist"
        End Get
    End Property

    Public Class action_worksheetfunction_expondist
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Precondition: accessor.prev and its result must be set.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' Take Arg1 = 1 and Arg2 = 2. With Arg3 = True, the result is 1 - e^(-2) ≈ 0.8647;
            ' with Arg3 = False, it is 2·e^(-2) ≈ 0.2707. Excel rejects a negative Arg1 or a
            ' non-positive Arg2, and nothing here catches that error.
            Dim result = obj.ExponDist(Arg1, Arg2, Arg3)

            ' The Double result matches ResultTypeIds. Setting resolved marks the step as done
            ' before the result is returned.
            accessor.result = DoubleType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
