' Exposes the worksheet-function CoupDaysNc call to scripts through a resolver that MEF exports as
' an IElementResolver. InitializeMetadata registers one action that declares four object-typed
' parameters. When run, that action requires the previous result to be the worksheet-function
' object and parses every supplied parameter. It then calls CoupDaysNc with three or four
' arguments and stores the value as a double result on the accessor. Name, subject type, result
' type, id and image key are fixed strings returned by properties.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class CoupDaysNcResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Action tied to the worksheet-function subject, declaring a double as its result type through
    ''' the base constructor.
    ''' </summary>
    Public Class action_worksheetfunction_coupdaysnc
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Rejects any preceding result that is not the worksheet-function object, since Execute
        ''' invokes CoupDaysNc on it.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The three-parameter form is checked before the four-parameter form. With any other
        ''' count, CoupDaysNc is not called and the accessor's prior result is returned with
        ''' resolved untouched.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has3Params Then

                Dim app = accessor.prev.result.Obj
                ' Parameters go through ScriptUtils.ParseAccessorParam one by one, so CoupDaysNc
                ' sees parsed values in the order param1 to param3.
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result = app.CoupDaysNc(Arg1, Arg2, Arg3)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then

                Dim app = accessor.prev.result.Obj
                Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Arg4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' This branch alone forwards Arg4; both branches wrap the value the same way and
                ' mark the accessor resolved.
                Dim result = app.CoupDaysNc(Arg1, Arg2, Arg3, Arg4)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Builds the single registered action with attribute value 0 and four object-typed
        ' parameters, Arg1 to Arg4, added in call order; Execute also accepts three of them.
        Dim action_worksheetfunction_CoupDaysNc_4 As CoupDaysNcResolver.action_worksheetfunction_coupdaysnc = New CoupDaysNcResolver.action_worksheetfunction_coupdaysnc(0)
        Dim param_worksheetfunction_CoupDaysNc_4_Arg1 As ElementResolverParameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_CoupDaysNc_4.Add(param_worksheetfunction_CoupDaysNc_4_Arg1)
        Dim param_worksheetfunction_CoupDaysNc_4_Arg2 As ElementResolverParameter = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_CoupDaysNc_4.Add(param_worksheetfunction_CoupDaysNc_4_Arg2)
        Dim param_worksheetfunction_CoupDaysNc_4_Arg3 As ElementResolverParameter = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_CoupDaysNc_4.Add(param_worksheetfunction_CoupDaysNc_4_Arg3)
        Dim param_worksheetfunction_CoupDaysNc_4_Arg4 As ElementResolverParameter = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction_CoupDaysNc_4.Add(param_worksheetfunction_CoupDaysNc_4_Arg4)
        _actions.Add(action_worksheetfunction_CoupDaysNc_4)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CoupDaysNc"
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

    ''' <summary>
    ''' TypeId returns this same shared id, so the class-level and instance-level ids match.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.coupdaysnc"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "coupdaysnc"
        End Get
    End Property
End Class
