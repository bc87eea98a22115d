Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.uia.office


'    Acosh Function

'    Returns the inverse hyperbolic cosine of a number.
'    The number must be greater than or equal to 1. The 
'    inverse hyperbolic cosine is the value whose 
'    hyperbolic cosine is number, so ACOSH(COSH(number)) 
'    equals number.


'Syntax

'Acosh(Number)
'    The Acosh function has the following argument:

'Number
'    Required. Double (Single). Any real number equal to 
'    or greater than 1.


'Return Value

'A Double result.


<Export(GetType(IElementResolver))>
Public Class AcoshResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF creates the exported resolver through this parameterless constructor, so it has to
    ''' stay public and take no arguments.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action As ElementResolverAction
        Dim p As ElementResolverParameter

        ' The single argument is declared as DoubleType, unlike the financial resolvers, which
        ' take ObjectType for their date arguments.
        action = New action_worksheetfunction_acosh(0)
        p = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(p)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Acosh"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.acosh"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "acosh"
        End Get
    End Property

    Public Class action_worksheetfunction_acosh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' The action applies only when the previous step produced a worksheet-function
            ' object; any other subject type gives False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim xo As Object = accessor.prev.result.Obj
            Dim p1 As Object = ParseAccessorParam(accessor.param1)
            ' Number must be 1 or more per the notes above; it is passed on without a range
            ' check, so out-of-range handling rests with the worksheet function. For example,
            ' Acosh(1) gives 0.
            Dim o As Object = xo.Acosh(p1)

            ' The late-bound result is wrapped as a Double, matching the declared
            ' ResultTypeIds.
            accessor.result = DoubleType.Result(o)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
