Imports cyrevan.script.common

''' <summary>
''' MEF exports this class as an IElementResolver for composition into the engine.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class Oct2BinResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers a single "worksheetfunction" action whose parameter list is Arg1 followed by Arg2.
    ''' The order of the two Add calls fixes which script argument each name describes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

' ---------------------------------------------------------
' Action: worksheetfunction
' ---------------------------------------------------------
Dim oct2bin_worksheetfunction As action_worksheetfunction_oct2bin = new action_worksheetfunction_oct2bin(0)

' Both parameters use ObjectType.Id and the same False flag. Their values are only converted
' later, in Execute, by ScriptUtils.ParseAccessorParam.
Dim oct2bin_worksheetfunction_param0 As ElementResolverParameter
oct2bin_worksheetfunction_param0 = new ElementResolverParameter("Arg1", ObjectType.Id, False)
oct2bin_worksheetfunction.Add(oct2bin_worksheetfunction_param0)

Dim oct2bin_worksheetfunction_param1 As ElementResolverParameter
oct2bin_worksheetfunction_param1 = new ElementResolverParameter("Arg2", ObjectType.Id, False)
oct2bin_worksheetfunction.Add(oct2bin_worksheetfunction_param1)

_actions.Add(oct2bin_worksheetfunction)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Oct2Bin"
        End Get
    End Property

    ''' <summary>
    ''' This must agree with the subject type passed to the action's base constructor and with the
    ''' test in CanHandle. Changing one without the others puts the declared metadata and the
    ''' runtime check out of step.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' This matches the StringType.Result wrapping in Execute, so the declared result type and the
    ''' value produced are the same kind.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Being Shared, this can be read without an instance. TypeId returns this same value, so the
    ''' shared id and the instance id are always equal.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.oct2bin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "oct2bin"
        End Get
    End Property

    ''' <summary>
    ''' The nested action does the actual work. CanHandle gates it on the previous element's type,
    ''' and Execute takes its subject from that element and its arguments from the accessor.
    ''' </summary>
    Public Class action_worksheetfunction_oct2bin
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "worksheetfunction" name and the subject and result type ids here mirror
            ' SubjectTypeIds and ResultTypeIds of the enclosing resolver.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type is tested, not the number of arguments. Execute can
            ' therefore be reached with neither one nor two arguments.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The one-argument case is tested first. With neither one nor two arguments, no branch
            ' runs and accessor.result is returned unchanged and not marked resolved.
            If accessor.Has1Params Then
                ' The subject is the object held in the previous element's result, which CanHandle
                ' has already matched by type id.
                Dim subject = accessor.prev.result.Obj
                Dim param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' For example, octal "17" gives "1111".
                Dim ret = subject.Oct2Bin(param_1)
                ' Wrapping with StringType.Result gives the string the type id declared in
                ' ResultTypeIds. Setting resolved afterwards marks this step as done.
                accessor.result = StringType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The arguments are passed to Oct2Bin in script order: param1 first, then param2.
                Dim param_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' The second argument sets the number of digits: Oct2Bin(7, 5) gives "00111".
                Dim ret = subject.Oct2Bin(param_1, param_2)
                accessor.result = StringType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
