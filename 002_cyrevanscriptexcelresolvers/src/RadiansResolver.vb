' Converts an angle from degrees to radians through Excel's Radians worksheet function and returns
' the result as a double. InitializeMetadata registers one action on the WorksheetFunction subject
' and declares a single parameter, Arg1, of the double type. CanHandle requires the previous
' step's result to be a WorksheetFunction. Execute parses accessor.param1 with
' ScriptUtils.ParseAccessorParam, calls Radians on that result's object and wraps the value with
' DoubleType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class RadiansResolver
    Inherits AbstractExcelResolver

#Region "Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_radians As New action_worksheetfunction_radians(ResolverActionAttributes.None)
        ' There is one parameter, declared with the double type; Execute reads it from
        ' accessor.param1 only.
        Dim param_action_worksheetfunction_radians_1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action_worksheetfunction_radians.Add(param_action_worksheetfunction_radians_1)

        _actions.Add(action_worksheetfunction_radians)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Radians"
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
        Return "excel.radians"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "radians"
        End Get
    End Property

#End Region

#Region "Radians action"
    Public Class action_worksheetfunction_radians
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The gate looks only at the previous result's type id, the same check the other
            ' worksheet-function resolvers here use.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' The raw first parameter is parsed before use, and whatever ParseAccessorParam
            ' returns is passed on as is.
            Dim param_action_worksheetfunction_radians_1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' For example, 180 gives about 3.14159 and 90 about 1.5708. The return value is kept
            ' as Object until it is wrapped.
            Dim o As Object = obj.Radians(param_action_worksheetfunction_radians_1)

            ' The value is wrapped as a double to match ResultTypeIds, and the accessor is then
            ' marked resolved.
            accessor.result = DoubleType.Result(o)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

End Class
