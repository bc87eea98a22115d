' Forwards a script call to the worksheet-function object's PriceDisc member and returns its value
' as a double. InitializeMetadata declares five Object-typed parameters, Arg1 to Arg5. Execute
' picks a four-argument or a five-argument call from the accessor's argument count, so the fifth
' argument may be left out. Every argument is passed through ScriptUtils.ParseAccessorParam before
' the call.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "PriceDisc"


''' <summary>
''' PriceDisc
''' </summary>
<Export(GetType(IElementResolver))> Public Class PriceDiscResolver : Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PriceDisc"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Only the worksheet-function type is accepted; a one-element join gives that id
            ' alone.
            Return String.Join(",", {ExcelWorksheetFunctionType.Id})
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Both call forms in Execute wrap their value with DoubleType, so a single result type
            ' covers them.
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pricedisc"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pricedisc"
        End Get
    End Property

    'Initialize metadata for resolver
    Protected Overrides Sub InitializeMetadata()
        'Add pricedisc function
        Dim action_worksheetfunction_pricedisc As New action_worksheetfunction_pricedisc(ResolverActionAttributes.none)

        ' Parameters are added in the same order that Execute reads param1 through param5.
        Dim p0 As New ElementResolverParameter("Arg1", ObjectType.Id, False) : action_worksheetfunction_pricedisc.Add(p0)
        Dim p1 As New ElementResolverParameter("Arg2", ObjectType.Id, False) : action_worksheetfunction_pricedisc.Add(p1)
        Dim p2 As New ElementResolverParameter("Arg3", ObjectType.Id, False) : action_worksheetfunction_pricedisc.Add(p2)
        Dim p3 As New ElementResolverParameter("Arg4", ObjectType.Id, False) : action_worksheetfunction_pricedisc.Add(p3)
        Dim p4 As New ElementResolverParameter("Arg5", ObjectType.Id, False) : action_worksheetfunction_pricedisc.Add(p4)
        _actions.Add(action_worksheetfunction_pricedisc)
    End Sub


    ''' <summary>
    ''' PriceDisc action for worksheetfunction object <param name="Arg1">The Arg1</param> <param name="Arg2">The Arg2</param> <param name="Arg3">The Arg3</param> <param name="Arg4">The Arg4</param> <param name="Arg5">The Arg5</param>
    ''' </summary>
    Public Class action_worksheetfunction_pricedisc : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only when the preceding step produced the worksheet-function wrapper.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        'Execute PriceDisc
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' For example, with four arguments the first branch runs and param1 to param4 become
            ' p0 to p3. With five arguments the second branch also passes param5 as p4. Any other
            ' count, including three or six, skips both branches, leaves resolved untouched and
            ' returns whatever accessor.result already held.
            If accessor.Has4Params Then
                Dim wsf = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Four-argument form; the value is returned as the double result of the step.
                Dim result = wsf.PriceDisc(p0, p1, p2, p3)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim wsf = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five-argument form, with the parsed fifth argument passed through as the last
                ' argument.
                Dim result = wsf.PriceDisc(p0, p1, p2, p3, p4)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            ' Returns the stored result so the caller sees the same value that was written to the
            ' accessor.
            Return accessor.result
        End Function


    End Class 'End of worksheetfunction.pricedisc

End Class
#End Region
