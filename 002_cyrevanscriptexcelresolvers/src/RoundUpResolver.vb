' Exposes RoundUp to the script engine for subjects whose previous result is an Excel
' worksheet-function object, and returns a double. The MEF Export attribute lets a composition
' container discover the class as an IElementResolver. InitializeMetadata registers one nested
' action that takes two double parameters. When that action runs, CanHandle checks the subject's
' type id, and Execute parses both parameters, calls RoundUp on the underlying object and stores
' the wrapped double on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RoundUpResolver
    Inherits AbstractExcelResolver
#Region " metadata "

    Public Class action_worksheetfunction_roundup
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here are the same ones SubjectTypeIds and
            ' ResultTypeIds return, so the action and its resolver describe one mapping.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The test is only on the type id of the previous result; any other subject type gives
            ' False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim env = accessor.prev.result.Obj
            Dim num = ParseAccessorParam(accessor.param1)
            Dim numdigits = ParseAccessorParam(accessor.param2)

            ' The order is param1 then param2, which matches the order in which Arg1 and Arg2 are
            ' added in InitializeMetadata.
            Dim ret = env.RoundUp(num, numdigits)

            ' The double is wrapped with DoubleType, so the accessor's result carries the same
            ' type id that ResultTypeIds declares.
            accessor.result = DoubleType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim x As action_worksheetfunction_roundup = Nothing

        x = New action_worksheetfunction_roundup(Nothing)
        x.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        x.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        _actions.Add(x)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RoundUp"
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
            Return "excel.roundup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "roundup"
        End Get
    End Property
#End Region

End Class
