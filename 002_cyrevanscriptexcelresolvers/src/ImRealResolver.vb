' Exposes a worksheet IMREAL call to the script engine as an element resolver, found by the host
' through its MEF export as IElementResolver. InitializeMetadata registers one action taking one
' argument. At resolve time the action runs only on a step whose previous result is an Excel
' worksheet-function object. It then calls ImReal on that object with the parsed argument and
' leaves a double result on the accessor. The subject and result ids below match those passed to
' the action constructor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ImRealResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action with no attributes; parameters are added in order, so the first one added is
        ' read from accessor.param1 in Execute.
        Dim m As New action_worksheetfunction_imreal(ResolverActionAttributes.None)

        m.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))

        ' _actions is inherited from the base resolver; without this Add the resolver would offer
        ' no action to run.
        _actions.Add(m)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ImReal"
        End Get
    End Property

  
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.imreal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "imreal"
        End Get
    End Property

    Public Class action_worksheetfunction_imreal
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here must agree with SubjectTypeIds and ResultTypeIds:
            ' worksheet function in, double out.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding result is checked; the arguments are not inspected
            ' before Execute.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' Arg1 is converted before the call; for a text value such as "6-9i", IMREAL yields
            ' the real part 6.
            Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim result = obj.ImReal(param0)

            accessor.result = DoubleType.Result(result)
            ' The wrapped value and the resolved flag are both left on the accessor, and the same
            ' result object is returned.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
