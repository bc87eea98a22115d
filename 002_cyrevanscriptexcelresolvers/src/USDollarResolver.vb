' Lets a script call the USDollar worksheet function on an Excel worksheet-function object,
' passing two arguments and getting text back. The resolver is exported for composition and
' registers one action in InitializeMetadata, declaring two double parameters. That action runs
' only when the previous element in the accessor chain resolved to a worksheet-function object.
' Execute reads both arguments from the accessor, calls the function by late binding and stores a
' string result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class USDollarResolver
    Inherits AbstractExcelResolver

    ' metadata part


    Protected Overrides Sub InitializeMetadata()

        Dim action_worksheetfunction_usdollar As New action_worksheetfunction_usdollar(ResolverActionAttributes.None)
        ' The parameter names here are metadata only; Execute reads the values from
        ' accessor.param1 and accessor.param2, not by these names.
        Dim param1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action_worksheetfunction_usdollar.Add(param1)
        Dim param2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action_worksheetfunction_usdollar.Add(param2)
        _actions.Add(action_worksheetfunction_usdollar)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "USDollar"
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

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.usdollar"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usdollar"
        End Get
    End Property


    ' action part

    Public Class action_worksheetfunction_usdollar
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only the type id of the previous result decides; scope and context play no part.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim __target As Object = accessor.prev.result.Obj
            ' Each raw accessor parameter goes through ScriptUtils.ParseAccessorParam before use,
            ' and the parsed objects are passed on untyped.
            Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' Late-bound call: the member is looked up on the runtime object, so a target without
            ' USDollar fails here, not at compile time.
            Dim __result As Object = __target.USDollar(Arg1, Arg2)

            ' CStr turns whatever the call returned into text before it is wrapped as a string
            ' result.
            accessor.result = StringType.Result(CStr(__result))
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class


End Class
