' Exposes a worksheet IMSUB call, which subtracts one complex number from another, to the script
' engine as an MEF-exported element resolver. InitializeMetadata registers one action with two
' ordered arguments. That action accepts a step only when the previous result is an Excel
' worksheet-function object. It parses both arguments, calls ImSub with them in declared order and
' leaves a string result on the accessor. The subject and result ids in the properties repeat
' those given to the action constructor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ImSubResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim m As New action_worksheetfunction_imsub(ResolverActionAttributes.None)

        ' The Add order matters: Arg1 is read from accessor.param1 and Arg2 from accessor.param2.
        m.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))

        m.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))

        _actions.Add(m)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ImSub"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The difference of two complex numbers is itself complex, so it comes back as text
            ' rather than a double.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.imsub"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "imsub"
        End Get
    End Property

    Public Class action_worksheetfunction_imsub
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These ids must stay aligned with SubjectTypeIds and ResultTypeIds above.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is tested; neither argument is checked here.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' Each argument is parsed separately before the call, and the order sets the sign:
            ' IMSUB("13+4i","5+3i") gives "8+i", while swapping the two gives "-8-i".
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)

            Dim result = obj.ImSub(param0, param1)

            ' The wrapped result and resolved flag are set on the accessor, and the same result
            ' object is returned.
            accessor.result = StringType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
