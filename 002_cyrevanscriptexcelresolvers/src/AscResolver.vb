' Makes the worksheet function Asc callable from scripts on an Excel WorksheetFunction object,
' with one string argument and a string result. InitializeMetadata declares the single action with
' one parameter named Arg1. The overridden properties report a WorksheetFunction subject and a
' string result. CanHandle accepts an accessor only when the previous element resolved to a
' WorksheetFunction. Execute parses the first argument, invokes Asc on the object through late
' binding, and stores the converted result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AscResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheetfunction_asc(ResolverActionAttributes.None)
        ' Arg1 is declared with the string type, and Execute reads it from param1, the first
        ' argument position.
        Dim parameter1 = New ElementResolverParameter("Arg1", StringType.Id, False)
        action.Add(parameter1)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Asc"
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
            Return "excel.asc"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "asc"
        End Get
    End Property


    Public Class action_worksheetfunction_asc
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim worksheetFunction As Object = accessor.prev.result.Obj
            ' ScriptUtils.ParseAccessorParam converts the raw argument, which is then passed on as
            ' Object with no further type check here.
            Dim str As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim asc = worksheetFunction.Asc(str)
            ' CStr converts the late-bound return value to String before it is wrapped, so
            ' StringType.Result receives a String rather than an Object.
            accessor.result = StringType.Result(CStr(asc))
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
