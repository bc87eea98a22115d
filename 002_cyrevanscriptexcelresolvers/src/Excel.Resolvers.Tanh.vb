' Evaluates Tanh through a worksheet-function object, taking one numeric script argument and
' returning a DoubleType result. InitializeMetadata declares a single DoubleType parameter named
' Arg1 on one action. CanHandle accepts only a previous result typed as the worksheet-function id.
' Execute parses the argument, calls Tanh on the previous object and records the wrapped value in
' the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Excel Tanh resolver, subject type: ExcelWorksheetFunctionType, result type: DoubleType
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TanhResolver
    Inherits AbstractExcelResolver

    Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Tanh : parameter:
        Dim action As New action_worksheetfunction_tanh(0)
        ' The declared parameter is typed DoubleType, and Execute reads it as param1.
        action.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' element name
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Tanh"
        End Get
    End Property

    ''' <summary>
    ''' Tanh property: subject type is ExcelWorksheetFunctionType
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Tanh property: result type is DoubleType
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get 'doubletype
            Return DoubleType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.tanh"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "tanh"
        End Get
    End Property

    ' Tanh action: worksheetfunction.tanh
    Public Class action_worksheetfunction_tanh
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        ''' <summary>
        ''' Only the worksheet-function subject is accepted; argument count is not checked here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If
            Return False
        End Function ' CanHandle
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev_result_obj = accessor.prev.result.Obj
            ' Execute does not test Has1Params and has no assignment branch; it always parses
            ' param1 with ScriptUtils.ParseAccessorParam and passes that value on.
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim result_obj = prev_result_obj.Tanh(arg1)
            ' Whatever Tanh returns is wrapped by DoubleType.Result with no conversion in this
            ' method.
            accessor.result = DoubleType.Result(result_obj)
            accessor.resolved = True
            Return accessor.result
        End Function ' Execute
    End Class

End Class
