' Exposes the worksheet function ReplaceB, which replaces part of a text string counted in bytes,
' to scripts that hold an Excel WorksheetFunction object. InitializeMetadata declares four
' parameters for the single action. At run time Execute parses the accessor's four parameters,
' passes them in order to the late-bound ReplaceB call, and wraps the returned value as a string
' result. CanHandle admits the action only after a result typed as a WorksheetFunction.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ReplaceBResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheetfunction_replaceb(ResolverActionAttributes.ReadWrite)
        ' The parameters are added in the order Execute reads param1 to param4: the original text,
        ' the start position, the count to replace, and the new text.
        Dim p1 As New ElementResolverParameter("Arg1", StringType.Id, False)
        action.Add(p1)
        Dim p2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action.Add(p2)
        Dim p3 As New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action.Add(p3)
        Dim p4 As New ElementResolverParameter("Arg4", StringType.Id, False)
        action.Add(p4)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ReplaceB"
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

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.replaceb"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "replaceb"
        End Get
    End Property

#Region " actions "

    Public Class action_worksheetfunction_replaceb
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            With accessor
                If .prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
                Return False
            End With
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            With accessor
                Dim app As Object = .prev.result.Obj
                ' Each argument is parsed separately by ParseAccessorParam, and the parsed values
                ' go to ReplaceB as they come back.
                Dim arg1 = ScriptUtils.ParseAccessorParam(.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(.param3)
                Dim arg4 = ScriptUtils.ParseAccessorParam(.param4)
                ' For single-byte text, ReplaceB("abcdef", 2, 3, "X") replaces the three bytes
                ' starting at position 2 and returns "aXef".
                Dim r As Object = app.ReplaceB(arg1, arg2, arg3, arg4)
                .result = StringType.Result(r)
                .resolved = True
            End With
            Return accessor.result
        End Function

    End Class

#End Region

End Class
