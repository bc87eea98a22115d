' Wraps the worksheet-function conversions Dec2Bin, Dec2Hex and Dec2Oct as script elements, each
' in its own MEF-exported resolver with one nested action. InitializeMetadata declares two
' object-typed parameters, Arg1 and Arg2, and the action runs only when the previous element
' produced a worksheet-function value. Execute picks the one- or two-argument form of the call
' from how many parameters the accessor holds. It passes the parsed values straight to the subject
' and wraps the returned text as a string result.
Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Hosting
Imports cyrevan.script.common

''' <summary>
''' Exported as IElementResolver so a MEF container collecting resolvers discovers it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class Dec2BinResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Both Arg1 and Arg2 are registered, yet Execute also accepts a call that supplies only Arg1.
    ''' Arg1 is the value to convert and Arg2 the digit count, mirroring Excel's worksheet function.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheetfunction_dec2bin(ResolverActionAttributes.None)

        Dim p_Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(p_Arg1)
        Dim p_Arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(p_Arg2)

        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Dec2Bin"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dec2bin"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dec2bin"
        End Get
    End Property

    ''' <summary>
    ''' The base constructor receives the category "worksheetfunction" and the same subject and
    ''' result type ids the resolver advertises.
    ''' </summary>
    Public Class action_worksheetfunction_dec2bin
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub
        ''' <summary>
        ''' Accepts the element only if the previous result has the worksheet-function type id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Has1Params is tested first. With one parameter, e.g. 10, the call is Dec2Bin(10), which
        ''' Excel's worksheet function answers with "1010"; with two, e.g. 10 and 8, the result is
        ''' padded to eight digits, "00001010". If neither test holds, nothing is called, resolved
        ''' keeps its previous value and the accessor's existing result is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim subject = accessor.prev.result.Obj

                Dim param_Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = subject.Dec2Bin(param_Arg1)
                accessor.result = StringType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject = accessor.prev.result.Obj

                Dim param_Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim res = subject.Dec2Bin(param_Arg1, param_Arg2)
                accessor.result = StringType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
<Export(GetType(IElementResolver))> _
Public Class Dec2HexResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Same parameter layout as Dec2Bin: Arg1 maps to param1 and Arg2 to param2.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheetfunction_dec2hex(ResolverActionAttributes.None)

        Dim p_Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(p_Arg1)
        Dim p_Arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(p_Arg2)

        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Dec2Hex"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dec2hex"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dec2hex"
        End Get
    End Property

    ''' <summary>
    ''' Differs from the binary action only in the method it calls on the subject.
    ''' </summary>
    Public Class action_worksheetfunction_dec2hex
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Example: one parameter 255 gives Dec2Hex(255), "FF" from Excel's worksheet function;
        ''' adding 4 as the second gives "00FF". With neither one nor two parameters, no call is
        ''' made and the current accessor result is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim subject = accessor.prev.result.Obj

                Dim param_Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = subject.Dec2Hex(param_Arg1)
                accessor.result = StringType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject = accessor.prev.result.Obj

                Dim param_Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim res = subject.Dec2Hex(param_Arg1, param_Arg2)
                accessor.result = StringType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
<Export(GetType(IElementResolver))> _
Public Class Dec2OctResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Arg1 and Arg2 are declared in the order Execute reads them from param1 and param2.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheetfunction_dec2oct(ResolverActionAttributes.None)

        Dim p_Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(p_Arg1)
        Dim p_Arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(p_Arg2)

        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Dec2Oct"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dec2oct"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dec2oct"
        End Get
    End Property

    Public Class action_worksheetfunction_dec2oct
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub
        ''' <summary>
        ''' The subject must be a worksheet-function value for the action to apply.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Example: one parameter 8 gives Dec2Oct(8), "10" from Excel's worksheet function; with 3
        ''' as the second parameter it becomes "010". Both branches set resolved; otherwise the
        ''' accessor is left untouched.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim subject = accessor.prev.result.Obj

                Dim param_Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = subject.Dec2Oct(param_Arg1)
                accessor.result = StringType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject = accessor.prev.result.Obj

                Dim param_Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim res = subject.Dec2Oct(param_Arg1, param_Arg2)
                accessor.result = StringType.Result(res)
                accessor.resolved = True
            End If
            ' Reached from every branch, including the one where neither parameter count matched
            ' and result was never assigned here.
            Return accessor.result
        End Function
    End Class

End Class
