' Exposes a worksheet IMSIN call to the script engine as an MEF-exported element resolver.
' InitializeMetadata registers a single one-argument action. That action accepts a step only when
' the previous result is an Excel worksheet-function object. It calls ImSin on that object with
' the parsed argument and stores the returned value on the accessor as a string. The descriptive
' properties give the host the resolver's name, id, icon key and its subject and result type ids.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ImSinResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim m As New action_worksheetfunction_imsin(ResolverActionAttributes.None)

        ' The first parameter added here is read from accessor.param1 in Execute, so the order of
        ' Add calls fixes the argument order.
        m.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))

        _actions.Add(m)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ImSin"
        End Get
    End Property

 
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is text, not a number, because the sine of a complex number is itself a
            ' complex value written in a+bi form.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.imsin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "imsin"
        End Get
    End Property

    Public Class action_worksheetfunction_imsin
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These ids must stay in step with SubjectTypeIds and ResultTypeIds above.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type id of the previous step's result.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' The raw Arg1 value is converted by ParseAccessorParam before it is handed to ImSin.
            Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim result = obj.ImSin(param0)

            ' The result is wrapped as a string and marked resolved on the accessor before the
            ' same object is returned.
            accessor.result = StringType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
