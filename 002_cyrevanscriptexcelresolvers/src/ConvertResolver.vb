' Exposes the worksheet function Convert as a scriptable member on Excel worksheet-function values
' that yields a double. The exported resolver registers a single action with three untyped
' arguments. CanHandle accepts the call when the preceding value is a worksheet-function object.
' Execute forwards the three parsed arguments and stores the wrapped result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
    Public Class ConvertResolver
    Inherits AbstractExcelResolver


#Region "Actions"
    Protected Overrides Sub InitializeMetadata()

        Dim action_worksheetfunction_convert As New action_worksheetfunction_convert(ResolverActionAttributes.None)
        ' The arguments Arg1 to Arg3 accept any object, and their order maps to param1 to param3
        ' in Execute.
        Dim prm_worksheetfunction_convert_1 As New ElementResolverParameter("Arg1", ObjectType.Id)
        action_worksheetfunction_convert.Add(prm_worksheetfunction_convert_1)
        Dim prm_worksheetfunction_convert_2 As New ElementResolverParameter("Arg2", ObjectType.Id)
        action_worksheetfunction_convert.Add(prm_worksheetfunction_convert_2)

        Dim prm_worksheetfunction_convert_3 As New ElementResolverParameter("Arg3", ObjectType.Id)
        action_worksheetfunction_convert.Add(prm_worksheetfunction_convert_3)

        _actions.Add(action_worksheetfunction_convert)

    End Sub

#End Region


#Region "Properties"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Convert"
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
            Return "excel.convert"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ConvertResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "convert"
        End Get
    End Property

#End Region


#Region "Action Definitions"

    Public Class action_worksheetfunction_convert
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids given here repeat SubjectTypeIds and ResultTypeIds
            ' of the resolver and have to change together with them.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                ByVal scope As Scope, ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Boolean

            ' Only the type id of the previous step's result decides whether this action applies.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                ByVal scope As Scope, ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object

            ' Execute does not branch on argument count: param1 to param3 are always parsed and
            ' passed on, whatever number the script supplied.
            Dim worksheetfunction As Object = accessor.prev.result.Obj
            Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim Arg3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' The call is bound at run time on the worksheet-function object, and the Object
            ' result is handed to DoubleType.Result as is.
            Dim retVal As Object = worksheetfunction.Convert(Arg1, Arg2, Arg3)
            accessor.result = DoubleType.Result(retVal)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region


End Class
